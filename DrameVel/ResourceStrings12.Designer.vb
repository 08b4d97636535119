<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend NotInheritable Class ResourceStrings12
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringResources2.GetString(-1982273893), GetType(ResourceStrings12).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function
    
    Friend Shared Function GetCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function
    
    Friend Shared Sub SetCulture(value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub
    
    Friend Shared Function LocalizedString001() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273900), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString002() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273871), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString003() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273882), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString004() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273834), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString005() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273796), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString006() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982325912), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString007() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274029), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString008() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273990), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString009() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273953), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString010() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273983), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString011() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273930), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString012() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273636), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString013() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273664), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString014() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273609), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString015() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273571), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString016() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273600), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString017() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273557), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString018() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273762), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString019() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273788), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString020() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273749), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString021() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273697), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString022() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273722), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString023() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982273685), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString024() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274415), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString025() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274418), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString026() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274379), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString027() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274395), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString028() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274359), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString029() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274309), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString030() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274325), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString031() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274536), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString032() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274552), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString033() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274500), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString034() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274527), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString035() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274475), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString036() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274440), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString037() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274463), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString038() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274146), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString039() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274175), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString040() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274128), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString041() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274137), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString042() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274100), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString043() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274059), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString044() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274287), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString045() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274299), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString046() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274261), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString047() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274209), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString048() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274238), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString049() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274198), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString050() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274916), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString051() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274934), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString052() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274887), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString053() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274890), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString054() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274905), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString055() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274872), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString056() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274819), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString057() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274845), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString058() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275055), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString059() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275065), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString060() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275040), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString061() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982326628), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString062() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274986), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString063() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274953), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString064() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274671), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString065() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274688), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString066() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274637), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString067() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274600), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString068() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274567), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString069() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274590), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString070() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274803), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString071() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274761), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString072() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274735), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString073() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274689), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString074() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982274714), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString075() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275445), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString076() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275395), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString077() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275421), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString078() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275379), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString079() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982268892), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString080() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275350), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString081() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275561), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString082() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275521), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString083() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275489), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString084() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275517), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString085() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275478), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString086() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275181), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString087() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275195), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString088() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275158), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString089() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275115), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString090() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275078), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString091() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275093), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString092() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275299), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString093() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982326001), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString094() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275324), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString095() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275285), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString096() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275236), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString097() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275258), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString098() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982275230), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString099() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271861), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString100() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271831), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString101() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271791), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString102() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271747), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString103() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271771), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString104() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271978), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString105() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271952), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString106() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271962), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString107() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271921), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString108() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271896), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString109() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271600), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString110() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271609), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString111() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271569), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString112() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271534), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString113() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271496), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString114() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271514), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString115() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271739), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString116() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271710), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString117() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271662), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString118() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271619), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString119() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982271646), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString120() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272383), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString121() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982326604), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString122() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982325932), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString123() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272330), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString124() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272295), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString125() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272313), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString126() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272487), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString127() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272512), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString128() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272459), resourceCulture)
    End Function
    
    Friend Shared Function LocalizedString129() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272430), resourceCulture)
    End Function
End Class
