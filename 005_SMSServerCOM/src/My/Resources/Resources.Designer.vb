Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SMSServerCOM.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property _sentV001() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sent-001", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _setting() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("setting", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _help() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("help", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _support() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("support", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Pumpkin() As Global.System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Pumpkin", resourceCulture)
                Return CType(obj,Global.System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Settings() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Settings", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _delete() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_delete", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _new() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_new", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _Refresh() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_Refresh", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Camera() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Camera", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NewItemHS() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NewItemHS", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property EditHS() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EditHS", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ViewHS() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ViewHS", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property agreementOnline() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("agreementOnline", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property EmailOn2() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EmailOn2", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _smsSent() As Global.System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("_smsSent", resourceCulture)
                Return CType(obj,Global.System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property printerView() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("printerView", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property home() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("home", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NewFromServerHS() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NewFromServerHS", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Attachment() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Attachment", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property customerStatus() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("customerStatus", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AdreesBook() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AdreesBook", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ImportStaffDirectoryHS() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImportStaffDirectoryHS", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ImportStaffDirectory() As Global.System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ImportStaffDirectory", resourceCulture)
                Return CType(obj,Global.System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property iImportAddressBook() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iImportAddressBook", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ActiveHS() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ActiveHS", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property gokbotu() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gokbotu", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property internet() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("internet", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Information() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Information", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ExitAccount() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExitAccount", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property bul() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bul", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property canConnect() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("canConnect", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image33() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image33", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image34() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image34", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image35() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image35", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image36() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image36", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property calendar() As Global.System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("calendar", resourceCulture)
                Return CType(obj,Global.System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property CalendarOn() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CalendarOn", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property email() As Global.System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("email", resourceCulture)
                Return CType(obj,Global.System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property EmailOn() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EmailOn", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SmsOn() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SmsOn", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image42() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image42", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image43() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image43", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image44() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image44", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image45() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image45", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image46() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image46", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image47() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image47", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image48() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image48", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image49() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image49", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property server() As Global.System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("server", resourceCulture)
                Return CType(obj,Global.System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property chatHS() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("chatHS", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image52() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image52", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ChatIcon() As Global.System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ChatIcon", resourceCulture)
                Return CType(obj,Global.System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property CrossHatch() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CrossHatch", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NewItemHSNew() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NewItemHSNew", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image56() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image56", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image57() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image57", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image58() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image58", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image59() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image59", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image60() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image60", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image61() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image61", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Icon62() As Global.System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon62", resourceCulture)
                Return CType(obj,Global.System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Image63() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image63", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image64() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image64", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image65() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image65", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image66() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image66", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image67() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image67", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image68() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image68", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image69() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image69", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Image70() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image70", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _14940578() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("14940578", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property add() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property aged_actor_group() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aged_actor_group", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property arrow_down() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_down", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property arrow_up() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_up", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property at_logo() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("at_logo", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property B012() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B012", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BackgroundToolBar() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BackgroundToolBar", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BackgroundToolStrip() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BackgroundToolStrip", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BlueApple() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BlueApple", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property closeButton1() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("closeButton1", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Copy() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Copy", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Dates() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dates", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Delete() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Delete", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property disc() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("disc", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Draw() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Draw", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property edit() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("edit", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Export() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Export", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export1() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export1", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Filter() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Filter", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property find() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("find", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property folder() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("folder", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Help() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property help_book_icon() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("help_book_icon", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property image1() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("image1", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property image1231() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("image1231", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property image3() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("image3", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ImageButton() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImageButton", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Import() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Import", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property in_() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("in", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property logo_zaltevan() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("logo_zaltevan", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Magnifier() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Magnifier", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property neu() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("neu", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property notsent() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("notsent", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property open() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("open", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property out() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("out", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Page_spanish() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Page_spanish", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PasteHS() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PasteHS", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property print() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("print", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Reload() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Reload", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SMSImageSmall() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SMSImageSmall", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property socialButton() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("socialButton", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property start_rover() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("start_rover", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property statusButton1() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("statusButton1", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property StopLog() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StopLog", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property tv() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tv", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property user() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("user", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property user_group() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("user_group", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property user_male() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("user_male", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Write() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Write", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property pdu_1() As String
            Get
                Return ResourceManager.GetString("pdu_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pdu_3() As String
            Get
                Return ResourceManager.GetString("pdu_3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pdu_4() As String
            Get
                Return ResourceManager.GetString("pdu_4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pdu_5() As String
            Get
                Return ResourceManager.GetString("pdu_5", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pdu_6() As String
            Get
                Return ResourceManager.GetString("pdu_6", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pdu_7() As String
            Get
                Return ResourceManager.GetString("pdu_7", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pdu_8() As String
            Get
                Return ResourceManager.GetString("pdu_8", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pdu_9() As String
            Get
                Return ResourceManager.GetString("pdu_9", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pdu_10() As String
            Get
                Return ResourceManager.GetString("pdu_10", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pdu_11() As String
            Get
                Return ResourceManager.GetString("pdu_11", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pdu_12() As String
            Get
                Return ResourceManager.GetString("pdu_12", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pdu_13() As String
            Get
                Return ResourceManager.GetString("pdu_13", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pdu_14() As String
            Get
                Return ResourceManager.GetString("pdu_14", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property pdu_15() As String
            Get
                Return ResourceManager.GetString("pdu_15", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property helpFileName() As String
            Get
                Return ResourceManager.GetString("helpFileName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HELP_PARAMETER_TOPIC() As String
            Get
                Return ResourceManager.GetString("HELP_PARAMETER_TOPIC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strfTab() As String
            Get
                Return ResourceManager.GetString("strfTab", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERRORE_GENERICO() As String
            Get
                Return ResourceManager.GetString("ERRORE_GENERICO", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MSG_BOX_1() As String
            Get
                Return ResourceManager.GetString("MSG_BOX_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MSG_BOX_2() As String
            Get
                Return ResourceManager.GetString("MSG_BOX_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MSG_BOX_3() As String
            Get
                Return ResourceManager.GetString("MSG_BOX_3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MSG_BYTES() As String
            Get
                Return ResourceManager.GetString("MSG_BYTES", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MSG_KB() As String
            Get
                Return ResourceManager.GetString("MSG_KB", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MSG_READ_CANNOT_BE_MODIFIED() As String
            Get
                Return ResourceManager.GetString("MSG_READ_CANNOT_BE_MODIFIED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOTEPAD() As String
            Get
                Return ResourceManager.GetString("NOTEPAD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SELECTED_ITEMS() As String
            Get
                Return ResourceManager.GetString("SELECTED_ITEMS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TOTAL_ITEM_NUMBER() As String
            Get
                Return ResourceManager.GetString("TOTAL_ITEM_NUMBER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TEST_FROM_SMS_DIALOG() As String
            Get
                Return ResourceManager.GetString("TEST_FROM_SMS_DIALOG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TEST_FROM_EMAIL_DIALOG() As String
            Get
                Return ResourceManager.GetString("TEST_FROM_EMAIL_DIALOG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BACKCOPY_DIRECTORY() As String
            Get
                Return ResourceManager.GetString("BACKCOPY_DIRECTORY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BACKUP_FILE_RESTART_CONF() As String
            Get
                Return ResourceManager.GetString("BACKUP_FILE_RESTART_CONF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BACKUP_SEED() As String
            Get
                Return ResourceManager.GetString("BACKUP_SEED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BACKUP_FILE_TABLE_CHECK_ID() As String
            Get
                Return ResourceManager.GetString("BACKUP_FILE_TABLE_CHECK_ID", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BACKUP_KEY_FILE() As String
            Get
                Return ResourceManager.GetString("BACKUP_KEY_FILE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BACKUP_BUONI_FILE() As String
            Get
                Return ResourceManager.GetString("BACKUP_BUONI_FILE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BACKUP_STATE_FILE_EXTENSION() As String
            Get
                Return ResourceManager.GetString("BACKUP_STATE_FILE_EXTENSION", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
