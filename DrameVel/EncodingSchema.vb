' Builds a five-column table layout. The constructor first initializes the TableSchema3 base, then
' creates ColumnDefinition objects and registers them in a fixed order: a text column, a flag
' column, an options column and two replacement columns. Each column lists the SerialType values
' it accepts, and the first column also gets minimum and maximum bounds.
Imports RENLAVO.Utilities

''' <summary>
''' Column layout of this schema type.
''' </summary>
Friend NotInheritable Class EncodingSchema

    Inherits TableSchema3

    ''' <summary>
    ''' Scratch reference reused for every column, so after construction it points only to the last
    ''' column added.
    ''' </summary>
    Private m_SxSpec As ColumnDefinition

#Region "Constructor"

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        MyBase.New(1, 4096)

        ' Columns are added only after MyBase.New has run, so the base is set up before any
        ' AddColumn call.
        SetSpecs()

    End Sub

#End Region


#Region "Set Specs"

    ''' <summary>
    ''' Sets all Specs for this type
    ''' </summary>
    Private Sub SetSpecs()

        ' Text Specifier

        m_SxSpec = New ColumnDefinition(True, "Text Specifier

(dd tt)")
        m_SxSpec.GetValues().Add(SerialType.String)
        ' Only this column gets explicit bounds; the other columns rely on their lists of allowed
        ' types alone.
        m_SxSpec.SetMinValue(2)
        m_SxSpec.SetMaxValue(8185)
        AddColumn(m_SxSpec)

        ' FR Flag (Replace Flag)

        m_SxSpec = New ColumnDefinition(True, "FR Flag (Replace Flag)

(dd tt)")
        m_SxSpec.GetValues().Add(SerialType.Integer8)
        m_SxSpec.GetValues().Add(SerialType.Constant0)
        m_SxSpec.GetValues().Add(SerialType.Constant1)
        AddColumn(m_SxSpec)

        ' Options

        m_SxSpec = New ColumnDefinition(True, "Options

(dd tt)
Se40Spec: MLS-Map3, TELLEZA-Win")
        m_SxSpec.GetValues().Add(SerialType.Integer8)
        m_SxSpec.GetValues().Add(SerialType.Integer16)
        m_SxSpec.GetValues().Add(SerialType.Integer24)
        m_SxSpec.GetValues().Add(SerialType.Constant0)
        m_SxSpec.GetValues().Add(SerialType.Constant1)
        AddColumn(m_SxSpec)

        ' Replacement

        m_SxSpec = New ColumnDefinition(True, "Replace with: String Specifier")
        ' Both replacement columns accept the same three serial types in the same order.
        m_SxSpec.GetValues().Add(SerialType.Constant0)
        m_SxSpec.GetValues().Add(SerialType.Integer64)
        m_SxSpec.GetValues().Add(SerialType.Integer8)
        AddColumn(m_SxSpec)

        ' Replacement in Quotes
        m_SxSpec = New ColumnDefinition(True, "Replacement in Quotes
(dd tt)
Se40Spec: MLS-Thesaurus")
        m_SxSpec.GetValues().Add(SerialType.Constant0)
        m_SxSpec.GetValues().Add(SerialType.Integer64)
        m_SxSpec.GetValues().Add(SerialType.Integer8)
        AddColumn(m_SxSpec)

    End Sub

#End Region

End Class
