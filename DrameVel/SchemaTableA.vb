''' <summary>
''' Declares a table schema of 20 columns, passing 5 and 4096 to TableSchema3 and calling
''' SetSortKey(5) before InitializeColumns registers each ColumnDefinition in the order written.
''' Each column lists the serial types it accepts, and text columns also get bounds from SetMinValue
''' and SetMaxValue. The _column field is reused as a scratch reference for every definition.
''' </summary>
Friend NotInheritable Class SchemaTableA
    Inherits TableSchema3

    ''' <summary>
    ''' Refers to the last column added once construction finishes.
    ''' </summary>
    Private _column As ColumnDefinition

    Public Sub New()
        MyBase.New(5, 4096)
        SetSortKey(5)
        InitializeColumns()
    End Sub

    Private Sub InitializeColumns()
        ' Unlike the other schemas, the first column here is set with SetDefault(False), and it
        ' accepts only Integer64.
        Dim column As New ColumnDefinition(True, StringResources2.GetString(-1982323902))
        column.SetDefault(False)
        _column = column
        _column.GetValues().Add(SerialType.Integer64)
        AddColumn(_column)

        ' Columns 2 to 5 accept only text, with bounds 0 to 8185.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982323849))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324691))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982323868))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982316550))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        ' This is the only column that calls SetEnabled and the only one accepting both String and
        ' Blob; SetEnabled is called between the two Add calls.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324720))
        _column.GetValues().Add(SerialType.String)
        _column.SetEnabled(True)
        _column.GetValues().Add(SerialType.Blob)
        _column.SetMinValue(0L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        ' A minimum of 1 instead of 0 sets this text column apart from columns 2 to 6.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324591))
        _column.GetValues().Add(SerialType.String)
        _column.SetMinValue(1L)
        _column.SetMaxValue(8185L)
        AddColumn(_column)

        ' Columns 8, 11 and 18 accept either Integer64 or Constant0.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324598))
        _column.GetValues().Add(SerialType.Integer64)
        _column.GetValues().Add(SerialType.Constant0)
        AddColumn(_column)

        ' Columns 9 and 10 accept only the constants 0 and 1, and columns 12 and 13 accept the
        ' same pair listed in the opposite order.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324458))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324474))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324520))
        _column.GetValues().Add(SerialType.Integer64)
        _column.GetValues().Add(SerialType.Constant0)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324530))
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Constant0)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324440))
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Constant0)
        AddColumn(_column)

        ' Columns 14 to 16 accept Integer8, Constant0 and Constant1, each listing them in a
        ' different order.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324509))
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324652))
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324667))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)

        ' This is the widest integer set here: the constants 0 and 1 plus Integer8 through
        ' Integer24.
        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324631))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        _column.GetValues().Add(SerialType.Integer16)
        _column.GetValues().Add(SerialType.Integer24)
        AddColumn(_column)

        _column = New ColumnDefinition(True, StringResources2.GetString(-1982324272))
        _column.GetValues().Add(SerialType.Integer64)
        _column.GetValues().Add(SerialType.Constant0)
        AddColumn(_column)

        ' The final two columns are the only ones constructed with False as the first argument.
        _column = New ColumnDefinition(False, StringResources2.GetString(-1982324337))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        AddColumn(_column)

        _column = New ColumnDefinition(False, StringResources2.GetString(-1982324311))
        _column.GetValues().Add(SerialType.Constant0)
        _column.GetValues().Add(SerialType.Constant1)
        _column.GetValues().Add(SerialType.Integer8)
        AddColumn(_column)
    End Sub

End Class
