<System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")>
<System.Diagnostics.DebuggerNonUserCode>
Friend NotInheritable Class ResourceImages
    ''' <summary>
    ''' Created on first use by GetResourceManager; no getter reads this field directly.
    ''' </summary>
    Private Shared _resourceManager As System.Resources.ResourceManager
    Private Shared _culture As System.Globalization.CultureInfo

    Friend Shared Function GetResourceManager() As System.Resources.ResourceManager
        If Object.ReferenceEquals(_resourceManager, Nothing) Then
            ' The base name must name an embedded resource set in this assembly, or image lookups
            ' throw MissingManifestResourceException.
            _resourceManager = New System.Resources.ResourceManager(StringResources2.GetString(-1982267422), GetType(ResourceImages).Assembly)
        End If
        Return _resourceManager
    End Function

    Friend Shared Function GetCulture() As System.Globalization.CultureInfo
        Return _culture
    End Function

    Friend Shared Sub SetCulture(value As System.Globalization.CultureInfo)
        ' Setting this changes image lookups only; string resources keep their own culture
        ' setting.
        _culture = value
    End Sub

    Friend Shared Function GetImage01() As System.Drawing.Bitmap
        ' A missing key gives Nothing, because CType of Nothing to Bitmap is Nothing, while a
        ' resource of another type throws InvalidCastException.
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982267617), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage02() As System.Drawing.Bitmap
        ' Same lookup and cast as the getter above; only the key differs.
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982267645), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage03() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982267607), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage04() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982267558), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage05() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982267572), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage06() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982267534), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage07() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982268263), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage08() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982268277), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage09() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982268229), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage10() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982268242), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage11() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982268203), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage12() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982268218), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage13() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982268180), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage14() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982268397), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage15() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982268412), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage16() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982268362), _culture), System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetImage17() As System.Drawing.Bitmap
        Return CType(GetResourceManager().GetObject(StringResources2.GetString(-1982268327), _culture), System.Drawing.Bitmap)
    End Function
End Class
