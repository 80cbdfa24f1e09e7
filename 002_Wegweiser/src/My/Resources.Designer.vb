' My.Resources of the program: the images and icons the code names, each a blank placeholder
' (Resources/blank.png, Resources/blank.ico) kept in My/Resources.resx.
Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Wegweiser.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property _16mang_n() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16mang_n", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _16puef_n() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_16puef_n", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _30Zahnrad() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_30Zahnrad", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _32P1() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("_32P1", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property _43Pdf_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_43Pdf_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _49activX() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_49activX", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property activate() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("activate", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property appWegweiser() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("appWegweiser", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Arbeit() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Arbeit", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property b16_Cancel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("b16_Cancel", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BannerHell() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BannerHell", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property beenden24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("beenden24x24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BG_SELDARIO_Icon_blau() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("BG_SELDARIO_Icon_blau", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property bgForms() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bgForms", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property button_cancel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("button_cancel", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ButtonCancel64() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ButtonCancel64", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cancelC() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cancelC", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property clNoState() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("clNoState", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property clOffline() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("clOffline", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property clOnline() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("clOnline", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Close", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close_Alt001() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Close_Alt001", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CloseButtonImage() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CloseButtonImage", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Copy_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Copy_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Copy_gesamt_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Copy_gesamt_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dach() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("dach", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Details() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Details", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dlgt00005() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dlgt00005", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dlgt00063() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dlgt00063", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Document_Image() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Document_Image", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Documents() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Documents", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DocumentsIcon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DocumentsIcon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DokumentFind() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DokumentFind", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DordnerMitUnterordner() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DordnerMitUnterordner", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Download_Logo_nein() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Download_Logo_nein", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DropTargetImage() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DropTargetImage", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property e16_kill() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("e16_kill", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Earrow() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Earrow", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property emptyGBI1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("emptyGBI1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property emptyGBI2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("emptyGBI2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property emptyGBI3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("emptyGBI3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property emptyGBI4() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("emptyGBI4", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property emptyGBI5() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("emptyGBI5", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property emptyGBI6() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("emptyGBI6", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property emptyGBI7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("emptyGBI7", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property emptyGBI8() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("emptyGBI8", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property emptyGBI9() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("emptyGBI9", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ER_LOGO() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ER_LOGO", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property favicon() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("favicon", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Favicon001() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Favicon001", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property favicon_my_wegweiser() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("favicon_my_wegweiser", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property FormIcon() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("FormIcon", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property GBU32() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("GBU32", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property gefStn() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gefStn", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Graph() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Graph", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property green16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("green16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property HeaderRight() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("HeaderRight", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property help() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("help", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property HelpImage() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("HelpImage", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property HgrFenriZa() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("HgrFenriZa", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ico", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ico16() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ico16", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Icon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Icon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Icon1() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Icon1", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Icon2() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Icon2", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Icon_72iT1() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Icon_72iT1", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Icon_AU() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Icon_AU", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Icon_Baustelle() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Icon_Baustelle", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Icon_WW() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Icon_WW", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property iconJV() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("iconJV", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property img_ww() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_ww", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property imgIco() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("imgIco", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property imgLogoff() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("imgLogoff", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property imgMetaUsb() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("imgMetaUsb", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property imgTD2016() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("imgTD2016", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property imgWfIcon() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("imgWfIcon", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Import_Datenbank_Alt001() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Import_Datenbank_Alt001", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iPsa() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iPsa", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property jvBtnCls() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("jvBtnCls", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property JvWaWw() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("JvWaWw", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property l11() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("l11", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property l16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("l16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Loewe() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Loewe", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Logo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Logo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Logo1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Logo1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logo2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logo2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logo_mitAdr() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logo_mitAdr", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LogoImage() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LogoImage", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LogoNeu() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LogoNeu", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LogoWW() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LogoWW", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MainIcon() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("MainIcon", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property MasterDataIcon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MasterDataIcon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mb_kann_nicht() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mb_kann_nicht", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MN_Database002() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MN_Database002", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mnuDokumente0() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mnuDokumente0", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mnuReps0() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mnuReps0", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property muster_auswahl_gefaehrdung_72x() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("muster_auswahl_gefaehrdung_72x", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property muster_auswahl_verhalten() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("muster_auswahl_verhalten", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property muster_end() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("muster_end", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ok_Button() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Ok_Button", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property order() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("order", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Order_PSA() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Order_PSA", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Organisation_Users() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Organisation_Users", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PanelBackground() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PanelBackground", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Personal_h2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Personal_h2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pic1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pic1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pic2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pic2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pic3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pic3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pic4() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pic4", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pic5() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pic5", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pic6() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pic6", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pic7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pic7", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pic8() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pic8", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pic9() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pic9", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property piq() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("piq", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pkr() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("pkr", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property PrintButtonImage() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PrintButtonImage", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pte() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pte", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pvf() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("pvf", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property QuestionMark() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("QuestionMark", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property red18() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("red18", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Shield() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Shield", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property SigeskIcon() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("SigeskIcon", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property sign_xmark3_lg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sign_xmark3_lg", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property speichern_24x24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("speichern_24x24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TipText64() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TipText64", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Transfer_Education() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Transfer_Education", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property uEsuWgw() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("uEsuWgw", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ulgmnuArbMittelRichtung() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ulgmnuArbMittelRichtung", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ulgmnuPersOrg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ulgmnuPersOrg", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property uLorsaRio() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("uLorsaRio", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ViewImage() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ViewImage", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vss() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vss", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vst() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vst", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vsu() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vsu", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vsv() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vsv", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vsw() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vsw", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vsx() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vsx", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vsy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vsy", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vsz() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vsz", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vta() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vta", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vtb() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vtb", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vtc() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vtc", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vtd() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vtd", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vte() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vte", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vtf() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vtf", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vtg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vtg", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vth() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vth", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vti() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vti", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vtj() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vtj", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vto() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("vto", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property vtp() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("vtp", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property vtr() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vtr", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vts() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vts", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vtt() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vtt", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vtx() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vtx", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vty() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vty", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vtz() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vtz", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vua() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vua", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vub() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vub", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vue() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vue", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vug() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vug", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vui() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vui", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vuk() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vuk", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vul() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vul", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vun() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vun", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vuo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vuo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vup() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vup", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vuq() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vuq", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vuw() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vuw", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vux() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vux", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vuy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vuy", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vuz() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vuz", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vva() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vva", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vvb() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vvb", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vvc() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vvc", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwf() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwf", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwh() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwh", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwi() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwi", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwj() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwj", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwk() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwk", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwl() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwl", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwm() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwm", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwp", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwq() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwq", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwr() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwr", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwt() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwt", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwu() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwu", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwv() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwv", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vww() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vww", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwx() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwx", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwy", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vwz() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vwz", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxc() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxc", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxd() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxd", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxe() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxe", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxf() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxf", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxg", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxi() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxi", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxj() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxj", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxk() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxk", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxl() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxl", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxm() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxm", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxn() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxn", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxp", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxq() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxq", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxs() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxs", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxt() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxt", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxu() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxu", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxx() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxx", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vxz() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vxz", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyd() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyd", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyf() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyf", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyg", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyh() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyh", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyi() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyi", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyj() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyj", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyk() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyk", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyl() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyl", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vym() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vym", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyn() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyn", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyp", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyq() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyq", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyr() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyr", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vys() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vys", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyt() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyt", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyu() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyu", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyv() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyv", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyw() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyw", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyx() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyx", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vyy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vyy", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vzc() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vzc", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vzd() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vzd", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vzg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vzg", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vzh() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vzh", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vzi() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vzi", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vzk() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("vzk", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Warndreieck() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Warndreieck", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wege_64() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("wege_64", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Wegweiser() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Wegweiser", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Wegweiser3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Wegweiser3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Wegweiser_fuer_Wartung_Prueungenjpg() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Wegweiser_fuer_Wartung_Prueungenjpg", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Wgw() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Wgw", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Wgw_Geo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Wgw_Geo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ww12() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ww12", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property WWFaceLessImg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WWFaceLessImg", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wwlogo() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("wwlogo", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property yellow18() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("yellow18", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ziehen_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Ziehen_16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
