' The program's resources (Resources/Resources.resx), in the form Visual Studio generates for My.Resources.
' Hidden strings hold their id's digits (see StringPool); the art is a blank placeholder (Blank.png).
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property String125() As String
            Get
                Return ResourceManager.GetString("String125", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String145() As String
            Get
                Return ResourceManager.GetString("String145", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String148() As String
            Get
                Return ResourceManager.GetString("String148", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String151() As String
            Get
                Return ResourceManager.GetString("String151", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String180() As String
            Get
                Return ResourceManager.GetString("String180", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String227() As String
            Get
                Return ResourceManager.GetString("String227", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String33() As String
            Get
                Return ResourceManager.GetString("String33", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String38() As String
            Get
                Return ResourceManager.GetString("String38", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String39() As String
            Get
                Return ResourceManager.GetString("String39", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String40() As String
            Get
                Return ResourceManager.GetString("String40", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String46() As String
            Get
                Return ResourceManager.GetString("String46", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57391() As String
            Get
                Return ResourceManager.GetString("String57391", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57439() As String
            Get
                Return ResourceManager.GetString("String57439", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57587() As String
            Get
                Return ResourceManager.GetString("String57587", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57619() As String
            Get
                Return ResourceManager.GetString("String57619", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57673() As String
            Get
                Return ResourceManager.GetString("String57673", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57674() As String
            Get
                Return ResourceManager.GetString("String57674", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57804() As String
            Get
                Return ResourceManager.GetString("String57804", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57852() As String
            Get
                Return ResourceManager.GetString("String57852", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57880() As String
            Get
                Return ResourceManager.GetString("String57880", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57900() As String
            Get
                Return ResourceManager.GetString("String57900", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57902() As String
            Get
                Return ResourceManager.GetString("String57902", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57919() As String
            Get
                Return ResourceManager.GetString("String57919", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57926() As String
            Get
                Return ResourceManager.GetString("String57926", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57979() As String
            Get
                Return ResourceManager.GetString("String57979", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String57981() As String
            Get
                Return ResourceManager.GetString("String57981", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58182() As String
            Get
                Return ResourceManager.GetString("String58182", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58204() As String
            Get
                Return ResourceManager.GetString("String58204", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58244() As String
            Get
                Return ResourceManager.GetString("String58244", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58250() As String
            Get
                Return ResourceManager.GetString("String58250", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58268() As String
            Get
                Return ResourceManager.GetString("String58268", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58375() As String
            Get
                Return ResourceManager.GetString("String58375", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58381() As String
            Get
                Return ResourceManager.GetString("String58381", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58382() As String
            Get
                Return ResourceManager.GetString("String58382", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58388() As String
            Get
                Return ResourceManager.GetString("String58388", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58516() As String
            Get
                Return ResourceManager.GetString("String58516", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58597() As String
            Get
                Return ResourceManager.GetString("String58597", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58606() As String
            Get
                Return ResourceManager.GetString("String58606", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58632() As String
            Get
                Return ResourceManager.GetString("String58632", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58969() As String
            Get
                Return ResourceManager.GetString("String58969", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String58992() As String
            Get
                Return ResourceManager.GetString("String58992", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String59018() As String
            Get
                Return ResourceManager.GetString("String59018", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String59238() As String
            Get
                Return ResourceManager.GetString("String59238", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String59253() As String
            Get
                Return ResourceManager.GetString("String59253", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String59323() As String
            Get
                Return ResourceManager.GetString("String59323", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String59325() As String
            Get
                Return ResourceManager.GetString("String59325", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String59357() As String
            Get
                Return ResourceManager.GetString("String59357", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String59591() As String
            Get
                Return ResourceManager.GetString("String59591", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String59602() As String
            Get
                Return ResourceManager.GetString("String59602", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String59806() As String
            Get
                Return ResourceManager.GetString("String59806", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String59918() As String
            Get
                Return ResourceManager.GetString("String59918", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String59929() As String
            Get
                Return ResourceManager.GetString("String59929", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String59989() As String
            Get
                Return ResourceManager.GetString("String59989", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60081() As String
            Get
                Return ResourceManager.GetString("String60081", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60093() As String
            Get
                Return ResourceManager.GetString("String60093", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60098() As String
            Get
                Return ResourceManager.GetString("String60098", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60103() As String
            Get
                Return ResourceManager.GetString("String60103", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60190() As String
            Get
                Return ResourceManager.GetString("String60190", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60202() As String
            Get
                Return ResourceManager.GetString("String60202", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60244() As String
            Get
                Return ResourceManager.GetString("String60244", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60306() As String
            Get
                Return ResourceManager.GetString("String60306", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60342() As String
            Get
                Return ResourceManager.GetString("String60342", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60375() As String
            Get
                Return ResourceManager.GetString("String60375", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60467() As String
            Get
                Return ResourceManager.GetString("String60467", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60485() As String
            Get
                Return ResourceManager.GetString("String60485", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60512() As String
            Get
                Return ResourceManager.GetString("String60512", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60564() As String
            Get
                Return ResourceManager.GetString("String60564", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60655() As String
            Get
                Return ResourceManager.GetString("String60655", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String60739() As String
            Get
                Return ResourceManager.GetString("String60739", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61010() As String
            Get
                Return ResourceManager.GetString("String61010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61042() As String
            Get
                Return ResourceManager.GetString("String61042", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61087() As String
            Get
                Return ResourceManager.GetString("String61087", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61140() As String
            Get
                Return ResourceManager.GetString("String61140", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61252() As String
            Get
                Return ResourceManager.GetString("String61252", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61255() As String
            Get
                Return ResourceManager.GetString("String61255", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61338() As String
            Get
                Return ResourceManager.GetString("String61338", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61383() As String
            Get
                Return ResourceManager.GetString("String61383", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61386() As String
            Get
                Return ResourceManager.GetString("String61386", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61443() As String
            Get
                Return ResourceManager.GetString("String61443", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61486() As String
            Get
                Return ResourceManager.GetString("String61486", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61519() As String
            Get
                Return ResourceManager.GetString("String61519", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61567() As String
            Get
                Return ResourceManager.GetString("String61567", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61583() As String
            Get
                Return ResourceManager.GetString("String61583", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61808() As String
            Get
                Return ResourceManager.GetString("String61808", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61815() As String
            Get
                Return ResourceManager.GetString("String61815", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String61962() As String
            Get
                Return ResourceManager.GetString("String61962", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62077() As String
            Get
                Return ResourceManager.GetString("String62077", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62133() As String
            Get
                Return ResourceManager.GetString("String62133", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62134() As String
            Get
                Return ResourceManager.GetString("String62134", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62141() As String
            Get
                Return ResourceManager.GetString("String62141", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62287() As String
            Get
                Return ResourceManager.GetString("String62287", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62339() As String
            Get
                Return ResourceManager.GetString("String62339", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62385() As String
            Get
                Return ResourceManager.GetString("String62385", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62492() As String
            Get
                Return ResourceManager.GetString("String62492", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62529() As String
            Get
                Return ResourceManager.GetString("String62529", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62539() As String
            Get
                Return ResourceManager.GetString("String62539", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62558() As String
            Get
                Return ResourceManager.GetString("String62558", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62706() As String
            Get
                Return ResourceManager.GetString("String62706", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62771() As String
            Get
                Return ResourceManager.GetString("String62771", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62793() As String
            Get
                Return ResourceManager.GetString("String62793", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62902() As String
            Get
                Return ResourceManager.GetString("String62902", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String62924() As String
            Get
                Return ResourceManager.GetString("String62924", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String63180() As String
            Get
                Return ResourceManager.GetString("String63180", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String63212() As String
            Get
                Return ResourceManager.GetString("String63212", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String63248() As String
            Get
                Return ResourceManager.GetString("String63248", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String63319() As String
            Get
                Return ResourceManager.GetString("String63319", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String63379() As String
            Get
                Return ResourceManager.GetString("String63379", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String63387() As String
            Get
                Return ResourceManager.GetString("String63387", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String63405() As String
            Get
                Return ResourceManager.GetString("String63405", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String63457() As String
            Get
                Return ResourceManager.GetString("String63457", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String63477() As String
            Get
                Return ResourceManager.GetString("String63477", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String63478() As String
            Get
                Return ResourceManager.GetString("String63478", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String63655() As String
            Get
                Return ResourceManager.GetString("String63655", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String63734() As String
            Get
                Return ResourceManager.GetString("String63734", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String70() As String
            Get
                Return ResourceManager.GetString("String70", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String77() As String
            Get
                Return ResourceManager.GetString("String77", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String79() As String
            Get
                Return ResourceManager.GetString("String79", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String84() As String
            Get
                Return ResourceManager.GetString("String84", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String93() As String
            Get
                Return ResourceManager.GetString("String93", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BinaryResource01() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource01", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource02() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource02", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource07() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource07", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource08() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource08", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource09() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource09", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource11() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource11", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource12() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource12", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource13() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource13", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource14() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource14", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource15() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource15", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource16() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource16", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource17() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource17", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource18() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource18", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource19() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource19", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource20() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource20", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource21() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource21", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource25() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource25", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource26() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource26", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource34() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource34", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource35() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource35", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource37() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource37", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource38() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource38", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource39() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource39", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource40() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource40", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource41() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource41", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource42() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource42", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource43() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource43", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource46() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource46", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource47() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource47", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource48() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource48", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource49() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource49", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource50() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource50", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource51() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource51", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property BinaryResource52() As Byte()
            Get
                Return CType(ResourceManager.GetObject("BinaryResource52", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property StringResource1() As String
            Get
                Return ResourceManager.GetString("StringResource1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringResource2() As String
            Get
                Return ResourceManager.GetString("StringResource2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringResource3() As String
            Get
                Return ResourceManager.GetString("StringResource3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringResource4() As String
            Get
                Return ResourceManager.GetString("StringResource4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringResource5() As String
            Get
                Return ResourceManager.GetString("StringResource5", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
