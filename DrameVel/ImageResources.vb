'''<summary>
'''  A strongly-typed resource class, for looking up localized images.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend NotInheritable Class ImageResources

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Stays Nothing unless SetResourceCulture is called, so lookups use the current thread's
    ''' CurrentUICulture.
    ''' </summary>
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        ' The manager is built lazily without a lock and reads from this class's own assembly.
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringResources2.GetString(-1982278987), GetType(ImageResources).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function

    Friend Shared Function GetResourceCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    Friend Shared Sub SetResourceCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetBitmap01() As Bitmap
        ' GetObject returns Nothing for a missing entry and CType passes Nothing through. An entry
        ' of another type makes CType throw InvalidCastException.
        Dim obj As Object = GetResourceManager().GetObject(StringResources2.GetString(-1982278994), resourceCulture)
        Return CType(obj, Bitmap)
    End Function

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend Shared Function GetBitmap02() As Bitmap
        Dim obj As Object = GetResourceManager().GetObject(StringResources2.GetString(-1982278960), resourceCulture)
        Return CType(obj, Bitmap)
    End Function

End Class
