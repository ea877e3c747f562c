' Registers the Glass theme's control skins and style sheets with ASP.NET by subclassing
' System.Web.UI.PageTheme. Shared keys, each made from a control type plus a skin name, are mapped
' in the constructor to ControlSkin entries. Each entry's delegate is a builder function that
' takes a Control and returns it. When the framework skins a control, it looks the key up through
' ControlSkins and calls the builder, which casts the control to its concrete type, sets top-level
' properties and hands nested style, image, padding and collection objects to small helper Subs.
' The keys are Shared field initializers, so they exist before the first constructor call uses
' them, and the helpers change only the object passed in.
Option Strict On
Option Explicit On


Imports Business
Namespace Global.ASP
''' <summary>
''' Instance state is the skin dictionary and the style sheet array, rebuilt for every new theme
''' object, while the skin keys and the __initialized flag are Shared. The base class reaches this
''' class through the three overridden properties. The builders and helpers are Private, so outside
''' code reaches them only through the delegates stored in the dictionary.
''' </summary>
Public Class Glass
    Inherits System.Web.UI.PageTheme
    
    ''' <summary>
    ''' CreateSkinKey folds a control type and a skin name into one key object. The constructor
    ''' files a ControlSkin under this same object, and the framework looks a control up by a key
    ''' built from its type and SkinID. The type here, the type handed to ControlSkin and the type
    ''' the builder casts to must therefore stay in step.
    ''' </summary>
    Private Shared __BuildControl__control2_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxEditors.ASPxButtonEdit), "")
    
    Private Shared __BuildControl__control7_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxEditors.ASPxCalendar), "")
    
    Private Shared __BuildControl__control14_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxEditors.ASPxCheckBox), "")
    
    ''' <summary>
    ''' The cloud control skin replaces the rank collection as a whole rather than adjusting it;
    ''' __BuildControl__control15 and __BuildControl__control16 install its eight ranks.
    ''' </summary>
    Private Shared __BuildControl__control15_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxCloudControl.ASPxCloudControl), "")
    
    Private Shared __BuildControl__control25_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxEditors.ASPxComboBox), "")
    
    Private Shared __BuildControl__control30_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxDataView.ASPxDataView), "")
    
    Private Shared __BuildControl__control42_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxEditors.ASPxDateEdit), "")
    
    Private Shared __BuildControl__control51_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxGridView.ASPxGridView), "")
    
    Private Shared __BuildControl__control55_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxHeadline.ASPxHeadline), "")
    
    Private Shared __BuildControl__control57_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxEditors.ASPxHyperLink), "")
    
    Private Shared __BuildControl__control58_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxEditors.ASPxLabel), "")
    
    Private Shared __BuildControl__control59_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxEditors.ASPxListBox), "")
    
    Private Shared __BuildControl__control64_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxEditors.ASPxMemo), "")
    
    ''' <summary>
    ''' ASPxMenu is registered under three keys: this one and the Appearance and IconMenu keys
    ''' below. A menu gets one of them according to its SkinID, and the three builders set different
    ''' properties. Moving a menu to another SkinID can therefore drop settings; the Appearance
    ''' builder, for instance, sets no CSS path or postfix.
    ''' </summary>
    Private Shared __BuildControl__control69_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxMenu.ASPxMenu), "")
    
    ''' <summary>
    ''' A named key matches a control of this type when its SkinID equals the name. Renaming a key
    ''' here means changing the SkinID on the pages that use it, or those controls stop receiving
    ''' this skin.
    ''' </summary>
    Private Shared __BuildControl__control76_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxMenu.ASPxMenu), "Appearance")
    
    Private Shared __BuildControl__control84_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxMenu.ASPxMenu), "IconMenu")
    
    Private Shared __BuildControl__control86_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxNavBar.ASPxNavBar), "")
    
    ''' <summary>
    ''' The name MainMenu is used again for an ASPxRoundPanel key further down. Since the type is
    ''' part of the key, the NavBar and RoundPanel skins with that name are separate entries and do
    ''' not overwrite each other.
    ''' </summary>
    Private Shared __BuildControl__control91_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxNavBar.ASPxNavBar), "MainMenu")
    
    Private Shared __BuildControl__control96_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxNewsControl.ASPxNewsControl), "")
    
    ''' <summary>
    ''' ASPxPageControl has a plain skin here and a SourceCode skin on the next key. A control
    ''' receives one of the two builders, not a mix, so the SourceCode builder sets its own tab
    ''' spacing, paddings and content style.
    ''' </summary>
    Private Shared __BuildControl__control110_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxTabControl.ASPxPageControl), "")
    
    Private Shared __BuildControl__control115_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxTabControl.ASPxPageControl), "SourceCode")
    
    Private Shared __BuildControl__control122_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxPager.ASPxPager), "")
    
    Private Shared __BuildControl__control133_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxPopupControl.ASPxPopupControl), "")
    
    Private Shared __BuildControl__control138_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxMenu.ASPxPopupMenu), "")
    
    Private Shared __BuildControl__control140_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxEditors.ASPxRadioButton), "")
    
    Private Shared __BuildControl__control141_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxEditors.ASPxRadioButtonList), "")
    
    ''' <summary>
    ''' ASPxRoundPanel carries six keys: this plain one and the ActionPanel, ControlPanel,
    ''' HeaderPanel, MainMenu and GrayPanel keys that follow. The five named builders switch off
    ''' EnableDefaultAppearance and set their frame look through their own corner images, edge
    ''' backgrounds, colors or borders.
    ''' </summary>
    Private Shared __BuildControl__control142_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel), "")
    
    Private Shared __BuildControl__control169_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel), "ActionPanel")
    
    Private Shared __BuildControl__control185_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel), "ControlPanel")
    
    Private Shared __BuildControl__control201_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel), "HeaderPanel")
    
    Private Shared __BuildControl__control217_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel), "MainMenu")
    
    Private Shared __BuildControl__control232_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel), "GrayPanel")
    
    Private Shared __BuildControl__control239_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxSiteMapControl.ASPxSiteMapControl), "")
    
    Private Shared __BuildControl__control246_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxTabControl.ASPxTabControl), "")
    
    Private Shared __BuildControl__control251_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxEditors.ASPxTextBox), "")
    
    Private Shared __BuildControl__control256_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(DevExpress.Web.ASPxTitleIndex.ASPxTitleIndex), "")
    
    ''' <summary>
    ''' Instance map from skin key to ControlSkin. The initial size of 36 equals the number of
    ''' entries the constructor adds. HybridDictionary grows past that if more skins are registered,
    ''' so the figure affects only the starting allocation, not how many skins can be held.
    ''' </summary>
    Private __controlSkins As System.Collections.Specialized.HybridDictionary = New System.Collections.Specialized.HybridDictionary(36)
    
    ''' <summary>
    ''' Eight theme-relative style sheet paths that the base class links into pages using this
    ''' theme. Three of them, under MenuInternal, NavBarInternal and PageControlInternal, are the
    ''' same files the IconMenu, MainMenu NavBar and SourceCode skins assign as CssFilePath. Moving
    ''' one of those files means changing both this array and the matching builder.
    ''' </summary>
    Private __linkedStyleSheets() As String = New String() {"~/App_Themes/Glass/Editors/styles.css", "~/App_Themes/Glass/Glass.css", "~/App_Themes/Glass/GridView/styles.css", "~/App_Themes/Glass/MenuInternal/IconMenu/styles.css", "~/App_Themes/Glass/NavBarInternal/MainMenu/styles.css", "~/App_Themes/Glass/PageControlInternal/SourceCode/styles.css", "~/App_Themes/Glass/style.css", "~/App_Themes/Glass/Web/styles.css"}
    
    Private Shared __initialized As Boolean
    
    ''' <summary>
    ''' Runs once per theme instance and fills that instance's dictionary. The indexer assignment
    ''' replaces any entry already stored under the same key, so registering one key twice would
    ''' silently keep the later ControlSkin rather than raise an error. The order of the 36
    ''' assignments has no effect on lookups.
    ''' </summary>
    Public Sub New()
        MyBase.New
        ' ControlSkin pairs the control type with a delegate to the builder. When the framework
        ' applies the skin, it calls the delegate with the control being styled, and the builder
        ' returns that same control.
        Me.__controlSkins(__BuildControl__control2_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxEditors.ASPxButtonEdit), AddressOf Me.__BuildControl__control2)
        Me.__controlSkins(__BuildControl__control7_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxEditors.ASPxCalendar), AddressOf Me.__BuildControl__control7)
        Me.__controlSkins(__BuildControl__control14_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxEditors.ASPxCheckBox), AddressOf Me.__BuildControl__control14)
        Me.__controlSkins(__BuildControl__control15_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxCloudControl.ASPxCloudControl), AddressOf Me.__BuildControl__control15)
        Me.__controlSkins(__BuildControl__control25_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxEditors.ASPxComboBox), AddressOf Me.__BuildControl__control25)
        Me.__controlSkins(__BuildControl__control30_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxDataView.ASPxDataView), AddressOf Me.__BuildControl__control30)
        Me.__controlSkins(__BuildControl__control42_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxEditors.ASPxDateEdit), AddressOf Me.__BuildControl__control42)
        Me.__controlSkins(__BuildControl__control51_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxGridView.ASPxGridView), AddressOf Me.__BuildControl__control51)
        Me.__controlSkins(__BuildControl__control55_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxHeadline.ASPxHeadline), AddressOf Me.__BuildControl__control55)
        Me.__controlSkins(__BuildControl__control57_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxEditors.ASPxHyperLink), AddressOf Me.__BuildControl__control57)
        Me.__controlSkins(__BuildControl__control58_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxEditors.ASPxLabel), AddressOf Me.__BuildControl__control58)
        Me.__controlSkins(__BuildControl__control59_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxEditors.ASPxListBox), AddressOf Me.__BuildControl__control59)
        Me.__controlSkins(__BuildControl__control64_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxEditors.ASPxMemo), AddressOf Me.__BuildControl__control64)
        ' The three ASPxMenu entries share one control type and differ only by key. The key, which
        ' carries the SkinID, decides whether __BuildControl__control69, __BuildControl__control76
        ' or __BuildControl__control84 runs.
        Me.__controlSkins(__BuildControl__control69_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxMenu.ASPxMenu), AddressOf Me.__BuildControl__control69)
        Me.__controlSkins(__BuildControl__control76_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxMenu.ASPxMenu), AddressOf Me.__BuildControl__control76)
        Me.__controlSkins(__BuildControl__control84_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxMenu.ASPxMenu), AddressOf Me.__BuildControl__control84)
        Me.__controlSkins(__BuildControl__control86_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxNavBar.ASPxNavBar), AddressOf Me.__BuildControl__control86)
        Me.__controlSkins(__BuildControl__control91_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxNavBar.ASPxNavBar), AddressOf Me.__BuildControl__control91)
        Me.__controlSkins(__BuildControl__control96_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxNewsControl.ASPxNewsControl), AddressOf Me.__BuildControl__control96)
        Me.__controlSkins(__BuildControl__control110_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxTabControl.ASPxPageControl), AddressOf Me.__BuildControl__control110)
        Me.__controlSkins(__BuildControl__control115_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxTabControl.ASPxPageControl), AddressOf Me.__BuildControl__control115)
        Me.__controlSkins(__BuildControl__control122_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxPager.ASPxPager), AddressOf Me.__BuildControl__control122)
        Me.__controlSkins(__BuildControl__control133_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxPopupControl.ASPxPopupControl), AddressOf Me.__BuildControl__control133)
        Me.__controlSkins(__BuildControl__control138_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxMenu.ASPxPopupMenu), AddressOf Me.__BuildControl__control138)
        Me.__controlSkins(__BuildControl__control140_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxEditors.ASPxRadioButton), AddressOf Me.__BuildControl__control140)
        Me.__controlSkins(__BuildControl__control141_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxEditors.ASPxRadioButtonList), AddressOf Me.__BuildControl__control141)
        ' Six ASPxRoundPanel entries follow, one per key. As with the menus, the control's SkinID
        ' picks among __BuildControl__control142, __BuildControl__control169,
        ' __BuildControl__control185, __BuildControl__control201, __BuildControl__control217 and
        ' __BuildControl__control232.
        Me.__controlSkins(__BuildControl__control142_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel), AddressOf Me.__BuildControl__control142)
        Me.__controlSkins(__BuildControl__control169_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel), AddressOf Me.__BuildControl__control169)
        Me.__controlSkins(__BuildControl__control185_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel), AddressOf Me.__BuildControl__control185)
        Me.__controlSkins(__BuildControl__control201_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel), AddressOf Me.__BuildControl__control201)
        Me.__controlSkins(__BuildControl__control217_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel), AddressOf Me.__BuildControl__control217)
        Me.__controlSkins(__BuildControl__control232_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel), AddressOf Me.__BuildControl__control232)
        Me.__controlSkins(__BuildControl__control239_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxSiteMapControl.ASPxSiteMapControl), AddressOf Me.__BuildControl__control239)
        Me.__controlSkins(__BuildControl__control246_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxTabControl.ASPxTabControl), AddressOf Me.__BuildControl__control246)
        Me.__controlSkins(__BuildControl__control251_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxEditors.ASPxTextBox), AddressOf Me.__BuildControl__control251)
        Me.__controlSkins(__BuildControl__control256_skinKey) = New System.Web.UI.ControlSkin(GetType(DevExpress.Web.ASPxTitleIndex.ASPxTitleIndex), AddressOf Me.__BuildControl__control256)
        If (Not Glass.__initialized) Then
            Glass.__initialized = true
        End If
    End Sub
    
    ''' <summary>
    ''' Tells the base class which virtual folder the theme lives in. The value is a fixed rooted
    ''' path to the Glass theme folder, ending in a slash. It is written out with the site's virtual
    ''' folder name rather than computed from the running application.
    ''' </summary>
    Protected Overrides ReadOnly Property AppRelativeTemplateSourceDirectory() As String
        Get
            Return "/ShiTiWebSite/App_Themes/Glass/"
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the instance dictionary itself. The framework searches it with a key made from a
    ''' control's type and SkinID. A control whose key is absent receives nothing from this theme
    ''' and keeps the properties it already had.
    ''' </summary>
    Protected Overrides ReadOnly Property ControlSkins() As System.Collections.IDictionary
        Get
            Return Me.__controlSkins
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the instance array without copying it, so changes made through the returned array
    ''' are visible to later reads on the same theme object.
    ''' </summary>
    Protected Overrides ReadOnly Property LinkedStyleSheets() As String()
        Get
            Return Me.__linkedStyleSheets
        End Get
    End Property
    
    ''' <summary>
    ''' Gives the validation error text a left padding of 4 px. Identical helpers exist for the
    ''' other validated editors (those ending in 11, 28, 49, 62, 67 and 254), so changing this
    ''' spacing across the theme means editing all seven.
    ''' </summary>
    Private Sub __BuildControl__control5(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Styles the frame around a validation error for the ASPxButtonEdit skin, with 4 px between
    ''' the error image and the message. The frame's ErrorTextPaddings then go to
    ''' __BuildControl__control5. The object passed in belongs to the control being skinned, so only
    ''' that editor is affected.
    ''' </summary>
    Private Sub __BuildControl__control4(ByVal __ctrl As DevExpress.Web.ASPxEditors.ErrorFrameStyle)
        __ctrl.ImageSpacing = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
        Me.__BuildControl__control5(__ctrl.ErrorTextPaddings)
    End Sub
    
    ''' <summary>
    ''' Points the validation error icon at edtError.png in the Editors folder and sizes it 14 by 14
    ''' px. The helpers ending in 12, 29, 50, 63, 68 and 255 set the same URL and size, so a new
    ''' icon or size has to be entered in seven places.
    ''' </summary>
    Private Sub __BuildControl__control6(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Url = "~/App_Themes/Glass/Editors/edtError.png"
        __ctrl.Height = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Applies the frame style first and the error image second. They write to separate sub-objects
    ''' of ValidationSettings, so swapping the two calls gives the same result.
    ''' </summary>
    Private Sub __BuildControl__control3(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        Me.__BuildControl__control4(__ctrl.ErrorFrameStyle)
        Me.__BuildControl__control6(__ctrl.ErrorImage)
    End Sub
    
    ''' <summary>
    ''' Builder behind the plain ASPxButtonEdit key. It sets the image folder, CSS path and postfix,
    ''' then runs the validation chain __BuildControl__control3 to __BuildControl__control6.
    ''' </summary>
    Private Function __BuildControl__control2(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        ' Option Strict On rules out an implicit narrowing from Control, hence the explicit CType.
        ' The delegate is reached through the ASPxButtonEdit key, so the argument is expected to
        ' be that type; any other control passed here would raise InvalidCastException.
        Dim __ctrl As DevExpress.Web.ASPxEditors.ASPxButtonEdit = CType(ctrl,DevExpress.Web.ASPxEditors.ASPxButtonEdit)
        ' The {0} placeholder is left in the string, and nothing in this class formats it, so the
        ' pattern passes to the control as written. Most builders here reuse the same two pattern
        ' strings for ImageFolder and CssFilePath.
        __ctrl.ImageFolder = "~/App_Themes/Glass/{0}/"
        ' CssPostfix goes with the style sheet named by CssFilePath. The IconMenu, MainMenu NavBar
        ' and SourceCode skins instead pair the postfix Demo with their own fixed style sheet
        ' paths, so a postfix and its file should be changed together.
        __ctrl.CssPostfix = "Glass"
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        Me.__BuildControl__control3(__ctrl.ValidationSettings)
        ' Returns the same object it received, now changed in place. The skin works by mutating
        ' the passed control rather than building a new one.
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Footer spacing of 4 px for the standalone ASPxCalendar. The drop-down calendar of
    ''' ASPxDateEdit gets the same 4 px footer and 1 px header through __BuildControl__control44 and
    ''' __BuildControl__control45, so keep those pairs equal if the two calendars should look alike.
    ''' </summary>
    Private Sub __BuildControl__control8(ByVal __ctrl As DevExpress.Web.ASPxEditors.CalendarHeaderFooterStyle)
        __ctrl.Spacing = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control11(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control10(ByVal __ctrl As DevExpress.Web.ASPxEditors.ErrorFrameStyle)
        __ctrl.ImageSpacing = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
        Me.__BuildControl__control11(__ctrl.ErrorTextPaddings)
    End Sub
    
    Private Sub __BuildControl__control12(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Url = "~/App_Themes/Glass/Editors/edtError.png"
        __ctrl.Height = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control9(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        Me.__BuildControl__control10(__ctrl.ErrorFrameStyle)
        Me.__BuildControl__control12(__ctrl.ErrorImage)
    End Sub
    
    ''' <summary>
    ''' Header spacing of 1 px, against the 4 px footer spacing set in __BuildControl__control8.
    ''' </summary>
    Private Sub __BuildControl__control13(ByVal __ctrl As DevExpress.Web.ASPxEditors.CalendarHeaderFooterStyle)
        __ctrl.Spacing = New System.Web.UI.WebControls.Unit(1, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxCalendar key. After the path and postfix settings, it styles the
    ''' footer, the validation frame and the header through three helpers. These write to separate
    ''' sub-objects, so their order does not matter.
    ''' </summary>
    Private Function __BuildControl__control7(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxEditors.ASPxCalendar = CType(ctrl,DevExpress.Web.ASPxEditors.ASPxCalendar)
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.CssPostfix = "Glass"
        __ctrl.ImageFolder = "~/App_Themes/Glass/{0}/"
        Me.__BuildControl__control8(__ctrl.FooterStyle)
        Me.__BuildControl__control9(__ctrl.ValidationSettings)
        Me.__BuildControl__control13(__ctrl.HeaderStyle)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builder for ASPxCheckBox: CSS path and postfix only, with no validation, image folder or
    ''' nested styles. ASPxHyperLink and ASPxLabel receive the same two settings and nothing else.
    ''' </summary>
    Private Function __BuildControl__control14(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxEditors.ASPxCheckBox = CType(ctrl,DevExpress.Web.ASPxEditors.ASPxCheckBox)
        __ctrl.CssPostfix = "Glass"
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' First rank added by __BuildControl__control16: 10 px text in the color (180, 207, 236). This
    ''' has the highest channel values of the eight and is the same color given to the cloud's
    ''' MinColor. Each rank is a new RankProperties object, so no two ranks share state.
    ''' </summary>
    Private Function __BuildControl__control17() As DevExpress.Web.ASPxCloudControl.RankProperties
        Dim __ctrl As DevExpress.Web.ASPxCloudControl.RankProperties = New DevExpress.Web.ASPxCloudControl.RankProperties()
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(180, 207, 236)
        ' The font size is built from a pixel Unit wrapped in a FontUnit. The ranks use pixel
        ' sizes throughout, so rank 1 is 10 px whatever the surrounding font size.
        __ctrl.Font.Size = New System.Web.UI.WebControls.FontUnit(New System.Web.UI.WebControls.Unit(10, System.Web.UI.WebControls.UnitType.Pixel))
        Return __ctrl
    End Function
    
    Private Function __BuildControl__control18() As DevExpress.Web.ASPxCloudControl.RankProperties
        Dim __ctrl As DevExpress.Web.ASPxCloudControl.RankProperties = New DevExpress.Web.ASPxCloudControl.RankProperties()
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(173, 204, 234)
        __ctrl.Font.Size = New System.Web.UI.WebControls.FontUnit(New System.Web.UI.WebControls.Unit(13, System.Web.UI.WebControls.UnitType.Pixel))
        Return __ctrl
    End Function
    
    Private Function __BuildControl__control19() As DevExpress.Web.ASPxCloudControl.RankProperties
        Dim __ctrl As DevExpress.Web.ASPxCloudControl.RankProperties = New DevExpress.Web.ASPxCloudControl.RankProperties()
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(118, 165, 216)
        __ctrl.Font.Size = New System.Web.UI.WebControls.FontUnit(New System.Web.UI.WebControls.Unit(16, System.Web.UI.WebControls.UnitType.Pixel))
        Return __ctrl
    End Function
    
    Private Function __BuildControl__control20() As DevExpress.Web.ASPxCloudControl.RankProperties
        Dim __ctrl As DevExpress.Web.ASPxCloudControl.RankProperties = New DevExpress.Web.ASPxCloudControl.RankProperties()
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(108, 159, 213)
        __ctrl.Font.Size = New System.Web.UI.WebControls.FontUnit(New System.Web.UI.WebControls.Unit(21, System.Web.UI.WebControls.UnitType.Pixel))
        Return __ctrl
    End Function
    
    Private Function __BuildControl__control21() As DevExpress.Web.ASPxCloudControl.RankProperties
        Dim __ctrl As DevExpress.Web.ASPxCloudControl.RankProperties = New DevExpress.Web.ASPxCloudControl.RankProperties()
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(99, 153, 211)
        __ctrl.Font.Size = New System.Web.UI.WebControls.FontUnit(New System.Web.UI.WebControls.Unit(25, System.Web.UI.WebControls.UnitType.Pixel))
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' The sixth rank repeats the 25 px of the fifth rank and differs from it in color only: (89,
    ''' 147, 208) against (99, 153, 211).
    ''' </summary>
    Private Function __BuildControl__control22() As DevExpress.Web.ASPxCloudControl.RankProperties
        Dim __ctrl As DevExpress.Web.ASPxCloudControl.RankProperties = New DevExpress.Web.ASPxCloudControl.RankProperties()
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(89, 147, 208)
        __ctrl.Font.Size = New System.Web.UI.WebControls.FontUnit(New System.Web.UI.WebControls.Unit(25, System.Web.UI.WebControls.UnitType.Pixel))
        Return __ctrl
    End Function
    
    Private Function __BuildControl__control23() As DevExpress.Web.ASPxCloudControl.RankProperties
        Dim __ctrl As DevExpress.Web.ASPxCloudControl.RankProperties = New DevExpress.Web.ASPxCloudControl.RankProperties()
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(30, 139, 191)
        __ctrl.Font.Size = New System.Web.UI.WebControls.FontUnit(New System.Web.UI.WebControls.Unit(27, System.Web.UI.WebControls.UnitType.Pixel))
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Eighth and last rank: 28 px in (6, 138, 184), the same color as the cloud's MaxColor, so the
    ''' top rank and MaxColor agree.
    ''' </summary>
    Private Function __BuildControl__control24() As DevExpress.Web.ASPxCloudControl.RankProperties
        Dim __ctrl As DevExpress.Web.ASPxCloudControl.RankProperties = New DevExpress.Web.ASPxCloudControl.RankProperties()
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(6, 138, 184)
        __ctrl.Font.Size = New System.Web.UI.WebControls.FontUnit(New System.Web.UI.WebControls.Unit(28, System.Web.UI.WebControls.UnitType.Pixel))
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Adds the eight ranks in order. Sizes run 10, 13, 16, 21, 25, 25, 27 and 28 px, and every
    ''' color channel falls from (180, 207, 236) to (6, 138, 184). The order of the Add calls fixes
    ''' each entry's position, so moving a call moves that style to another rank.
    ''' </summary>
    Private Sub __BuildControl__control16(ByVal __ctrl As DevExpress.Web.ASPxCloudControl.RankPropertiesCollection)
        Dim __item As DevExpress.Web.ASPxCloudControl.RankProperties = Me.__BuildControl__control17
        __ctrl.Add(__item)
        Dim __item2 As DevExpress.Web.ASPxCloudControl.RankProperties = Me.__BuildControl__control18
        __ctrl.Add(__item2)
        Dim __item3 As DevExpress.Web.ASPxCloudControl.RankProperties = Me.__BuildControl__control19
        __ctrl.Add(__item3)
        Dim __item4 As DevExpress.Web.ASPxCloudControl.RankProperties = Me.__BuildControl__control20
        __ctrl.Add(__item4)
        Dim __item5 As DevExpress.Web.ASPxCloudControl.RankProperties = Me.__BuildControl__control21
        __ctrl.Add(__item5)
        Dim __item6 As DevExpress.Web.ASPxCloudControl.RankProperties = Me.__BuildControl__control22
        __ctrl.Add(__item6)
        Dim __item7 As DevExpress.Web.ASPxCloudControl.RankProperties = Me.__BuildControl__control23
        __ctrl.Add(__item7)
        Dim __item8 As DevExpress.Web.ASPxCloudControl.RankProperties = Me.__BuildControl__control24
        __ctrl.Add(__item8)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxCloudControl key. MinColor and MaxColor repeat the colors of the
    ''' first and eighth ranks, and HorizontalAlign aligns the content left.
    ''' </summary>
    Private Function __BuildControl__control15(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxCloudControl.ASPxCloudControl = CType(ctrl,DevExpress.Web.ASPxCloudControl.ASPxCloudControl)
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.MaxColor = System.Drawing.Color.FromArgb(6, 138, 184)
        __ctrl.CssPostfix = "Glass"
        __ctrl.MinColor = System.Drawing.Color.FromArgb(180, 207, 236)
        __ctrl.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
        ' Clear runs before __BuildControl__control16 adds ranks. The collection therefore ends
        ' with exactly the eight ranks built here, even when the control already held ranks when
        ' the skin ran; without Clear, they would be appended after the existing ones.
        __ctrl.RankProperties.Clear
        Me.__BuildControl__control16(__ctrl.RankProperties)
        Return __ctrl
    End Function
    
    Private Sub __BuildControl__control28(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control27(ByVal __ctrl As DevExpress.Web.ASPxEditors.ErrorFrameStyle)
        __ctrl.ImageSpacing = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
        Me.__BuildControl__control28(__ctrl.ErrorTextPaddings)
    End Sub
    
    Private Sub __BuildControl__control29(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Url = "~/App_Themes/Glass/Editors/edtError.png"
        __ctrl.Height = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control26(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        Me.__BuildControl__control27(__ctrl.ErrorFrameStyle)
        Me.__BuildControl__control29(__ctrl.ErrorImage)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxComboBox key. It applies the same settings as the ButtonEdit skin,
    ''' with its own copy of the validation chain in __BuildControl__control26 to
    ''' __BuildControl__control29.
    ''' </summary>
    Private Function __BuildControl__control25(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxEditors.ASPxComboBox = CType(ctrl,DevExpress.Web.ASPxEditors.ASPxComboBox)
        __ctrl.ImageFolder = "~/App_Themes/Glass/{0}/"
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.CssPostfix = "Glass"
        Me.__BuildControl__control26(__ctrl.ValidationSettings)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' All-button image of the DataView pager: 30 px wide by 18 px high, the widest of its five
    ''' pager images.
    ''' </summary>
    Private Sub __BuildControl__control33(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImagePropertiesEx)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(18, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(30, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control32(ByVal __ctrl As DevExpress.Web.ASPxPager.AllButtonProperties)
        Me.__BuildControl__control33(__ctrl.Image)
    End Sub
    
    Private Sub __BuildControl__control35(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImagePropertiesEx)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(18, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(22, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control34(ByVal __ctrl As DevExpress.Web.ASPxPager.FirstButtonProperties)
        Me.__BuildControl__control35(__ctrl.Image)
    End Sub
    
    Private Sub __BuildControl__control37(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImagePropertiesEx)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(18, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(22, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control36(ByVal __ctrl As DevExpress.Web.ASPxPager.LastButtonProperties)
        Me.__BuildControl__control37(__ctrl.Image)
    End Sub
    
    Private Sub __BuildControl__control39(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImagePropertiesEx)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(18, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control38(ByVal __ctrl As DevExpress.Web.ASPxPager.NextButtonProperties)
        Me.__BuildControl__control39(__ctrl.Image)
    End Sub
    
    Private Sub __BuildControl__control41(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImagePropertiesEx)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(18, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control40(ByVal __ctrl As DevExpress.Web.ASPxPager.PrevButtonProperties)
        Me.__BuildControl__control41(__ctrl.Image)
    End Sub
    
    ''' <summary>
    ''' Sizes the five pager button images of the DataView: All is 30 px wide, First and Last 22 px,
    ''' Next and Prev 20 px, and each is 18 px high. The ASPxPager skin sets the same five sizes
    ''' through __BuildControl__control123 to __BuildControl__control132, so both places must be
    ''' edited to keep the pagers alike.
    ''' </summary>
    Private Sub __BuildControl__control31(ByVal __ctrl As DevExpress.Web.ASPxPager.PagerSettingsEx)
        Me.__BuildControl__control32(__ctrl.AllButton)
        Me.__BuildControl__control34(__ctrl.FirstPageButton)
        Me.__BuildControl__control36(__ctrl.LastPageButton)
        Me.__BuildControl__control38(__ctrl.NextPageButton)
        Me.__BuildControl__control40(__ctrl.PrevPageButton)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxDataView key. It sets 5 px between items and no gap between the
    ''' pager panel and the items, then the usual path and postfix settings, before the pager
    ''' images.
    ''' </summary>
    Private Function __BuildControl__control30(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxDataView.ASPxDataView = CType(ctrl,DevExpress.Web.ASPxDataView.ASPxDataView)
        __ctrl.ItemSpacing = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.PagerPanelSpacing = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.CssPostfix = "Glass"
        __ctrl.ImageFolder = "~/App_Themes/Glass/{0}/"
        Me.__BuildControl__control31(__ctrl.PagerSettings)
        Return __ctrl
    End Function
    
    Private Sub __BuildControl__control44(ByVal __ctrl As DevExpress.Web.ASPxEditors.CalendarHeaderFooterStyle)
        __ctrl.Spacing = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control45(ByVal __ctrl As DevExpress.Web.ASPxEditors.CalendarHeaderFooterStyle)
        __ctrl.Spacing = New System.Web.UI.WebControls.Unit(1, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Month grid padding of 0 on all sides for the ASPxDateEdit drop-down calendar. The standalone
    ''' calendar skin sets no month grid padding.
    ''' </summary>
    Private Sub __BuildControl__control46(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.Padding = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Styles the calendar that ASPxDateEdit opens: footer spacing 4 px, header spacing 1 px and no
    ''' month grid padding, in that order. The three targets are separate objects.
    ''' </summary>
    Private Sub __BuildControl__control43(ByVal __ctrl As DevExpress.Web.ASPxEditors.DateEditCalendarProperties)
        Me.__BuildControl__control44(__ctrl.FooterStyle)
        Me.__BuildControl__control45(__ctrl.HeaderStyle)
        Me.__BuildControl__control46(__ctrl.MonthGridPaddings)
    End Sub
    
    Private Sub __BuildControl__control49(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control48(ByVal __ctrl As DevExpress.Web.ASPxEditors.ErrorFrameStyle)
        __ctrl.ImageSpacing = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
        Me.__BuildControl__control49(__ctrl.ErrorTextPaddings)
    End Sub
    
    Private Sub __BuildControl__control50(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Url = "~/App_Themes/Glass/Editors/edtError.png"
        __ctrl.Height = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control47(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        Me.__BuildControl__control48(__ctrl.ErrorFrameStyle)
        Me.__BuildControl__control50(__ctrl.ErrorImage)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxDateEdit key. It sets the paths and postfix, then the drop-down
    ''' calendar properties, then the validation chain __BuildControl__control47 to
    ''' __BuildControl__control50.
    ''' </summary>
    Private Function __BuildControl__control42(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxEditors.ASPxDateEdit = CType(ctrl,DevExpress.Web.ASPxEditors.ASPxDateEdit)
        __ctrl.ImageFolder = "~/App_Themes/Glass/{0}/"
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.CssPostfix = "Glass"
        Me.__BuildControl__control43(__ctrl.CalendarProperties)
        Me.__BuildControl__control47(__ctrl.ValidationSettings)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' The grid builder sets no ImageFolder on the control itself, so the folder pattern is set
    ''' here on its Images object instead.
    ''' </summary>
    Private Sub __BuildControl__control52(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridViewImages)
        __ctrl.ImageFolder = "~/App_Themes/Glass/{0}/"
    End Sub
    
    ''' <summary>
    ''' Puts 5 px between a column header's text and its sorting image.
    ''' </summary>
    Private Sub __BuildControl__control54(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridViewHeaderStyle)
        __ctrl.SortingImageSpacing = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control53(ByVal __ctrl As DevExpress.Web.ASPxGridView.GridViewStyles)
        Me.__BuildControl__control54(__ctrl.Header)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxGridView key. It sets the CSS path and postfix on the control,
    ''' then the image folder on Images and the sorting spacing on Styles.Header.
    ''' </summary>
    Private Function __BuildControl__control51(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxGridView.ASPxGridView = CType(ctrl,DevExpress.Web.ASPxGridView.ASPxGridView)
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.CssPostfix = "Glass"
        Me.__BuildControl__control52(__ctrl.Images)
        Me.__BuildControl__control53(__ctrl.Styles)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Tail image for ASPxHeadline: hlTail.gif from the Web folder at 12 by 7 px. The news
    ''' control's tail image in __BuildControl__control102 sets a URL only, with no size.
    ''' </summary>
    Private Sub __BuildControl__control56(ByVal __ctrl As DevExpress.Web.ASPxHeadline.HeadlineTailImageProperties)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(12, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/Web/hlTail.gif"
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxHeadline key; its only nested setting is the tail image.
    ''' </summary>
    Private Function __BuildControl__control55(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxHeadline.ASPxHeadline = CType(ctrl,DevExpress.Web.ASPxHeadline.ASPxHeadline)
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.CssPostfix = "Glass"
        Me.__BuildControl__control56(__ctrl.TailImage)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builder for ASPxHyperLink: CSS path and postfix only, like ASPxLabel and ASPxCheckBox.
    ''' </summary>
    Private Function __BuildControl__control57(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxEditors.ASPxHyperLink = CType(ctrl,DevExpress.Web.ASPxEditors.ASPxHyperLink)
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.CssPostfix = "Glass"
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builder for ASPxLabel. The postfix is assigned before the path here, which has no effect,
    ''' since the two are independent properties.
    ''' </summary>
    Private Function __BuildControl__control58(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxEditors.ASPxLabel = CType(ctrl,DevExpress.Web.ASPxEditors.ASPxLabel)
        __ctrl.CssPostfix = "Glass"
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        Return __ctrl
    End Function
    
    Private Sub __BuildControl__control62(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control61(ByVal __ctrl As DevExpress.Web.ASPxEditors.ErrorFrameStyle)
        __ctrl.ImageSpacing = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
        Me.__BuildControl__control62(__ctrl.ErrorTextPaddings)
    End Sub
    
    Private Sub __BuildControl__control63(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Url = "~/App_Themes/Glass/Editors/edtError.png"
        __ctrl.Height = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control60(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        Me.__BuildControl__control61(__ctrl.ErrorFrameStyle)
        Me.__BuildControl__control63(__ctrl.ErrorImage)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxListBox key: CSS settings plus the validation chain
    ''' __BuildControl__control60 to __BuildControl__control63. Unlike ASPxComboBox, it sets no
    ''' ImageFolder.
    ''' </summary>
    Private Function __BuildControl__control59(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxEditors.ASPxListBox = CType(ctrl,DevExpress.Web.ASPxEditors.ASPxListBox)
        __ctrl.CssPostfix = "Glass"
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        Me.__BuildControl__control60(__ctrl.ValidationSettings)
        Return __ctrl
    End Function
    
    Private Sub __BuildControl__control67(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control66(ByVal __ctrl As DevExpress.Web.ASPxEditors.ErrorFrameStyle)
        __ctrl.ImageSpacing = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
        Me.__BuildControl__control67(__ctrl.ErrorTextPaddings)
    End Sub
    
    Private Sub __BuildControl__control68(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Url = "~/App_Themes/Glass/Editors/edtError.png"
        __ctrl.Height = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control65(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        Me.__BuildControl__control66(__ctrl.ErrorFrameStyle)
        Me.__BuildControl__control68(__ctrl.ErrorImage)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxMemo key, matching the list box skin: CSS settings plus its own
    ''' validation chain, with no image folder.
    ''' </summary>
    Private Function __BuildControl__control64(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxEditors.ASPxMemo = CType(ctrl,DevExpress.Web.ASPxEditors.ASPxMemo)
        __ctrl.CssPostfix = "Glass"
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        Me.__BuildControl__control65(__ctrl.ValidationSettings)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Sub-menu look for the plain menu skin: background (237, 243, 244), no gutter, and separators
    ''' in (126, 172, 177). __BuildControl__control139 gives ASPxPopupMenu the same three values, so
    ''' the drop-downs of both controls match.
    ''' </summary>
    Private Sub __BuildControl__control70(ByVal __ctrl As DevExpress.Web.ASPxMenu.MenuStyle)
        __ctrl.BackColor = System.Drawing.Color.FromArgb(237, 243, 244)
        __ctrl.GutterWidth = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.SeparatorColor = System.Drawing.Color.FromArgb(126, 172, 177)
    End Sub
    
    ''' <summary>
    ''' Shifts the sub-menus of root items up by 2 px. FirstItemY and LastItemY get the same -2 as
    ''' Y, so the first, the last and the other root items all open their sub-menus at the same
    ''' offset.
    ''' </summary>
    Private Sub __BuildControl__control71(ByVal __ctrl As DevExpress.Web.ASPxMenu.ItemSubMenuOffset)
        __ctrl.FirstItemY = -2
        __ctrl.LastItemY = -2
        __ctrl.Y = -2
    End Sub
    
    ''' <summary>
    ''' Item style: content vertically centered, 5 px between item image and text, and 7 px before
    ''' the pop-out arrow.
    ''' </summary>
    Private Sub __BuildControl__control72(ByVal __ctrl As DevExpress.Web.ASPxMenu.MenuItemStyle)
        __ctrl.VerticalAlign = System.Web.UI.WebControls.VerticalAlign.Middle
        __ctrl.ImageSpacing = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PopOutImageSpacing = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Sub-menu items get 7 px image spacing, wider than the 5 px set on ItemStyle.
    ''' </summary>
    Private Sub __BuildControl__control73(ByVal __ctrl As DevExpress.Web.ASPxMenu.MenuItemStyle)
        __ctrl.ImageSpacing = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' The pop-out image for horizontal orientation is 7 by 7 px. The vertical one in
    ''' __BuildControl__control75 is 4 px wide and 7 px high.
    ''' </summary>
    Private Sub __BuildControl__control74(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control75(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxMenu key. Items sit with no spacing and separators take a
    ''' percentage height. The nested helpers then set the sub-menu style, root sub-menu offsets,
    ''' item styles and both pop-out image sizes.
    ''' </summary>
    Private Function __BuildControl__control69(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxMenu.ASPxMenu = CType(ctrl,DevExpress.Web.ASPxMenu.ASPxMenu)
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.ItemSpacing = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.CssPostfix = "Glass"
        ' UnitType.Percentage makes the separator height 100 percent rather than a fixed pixel
        ' value.
        __ctrl.SeparatorHeight = New System.Web.UI.WebControls.Unit(100, System.Web.UI.WebControls.UnitType.Percentage)
        __ctrl.ImageFolder = "~/App_Themes/Glass/{0}/"
        Me.__BuildControl__control70(__ctrl.SubMenuStyle)
        Me.__BuildControl__control71(__ctrl.RootItemSubMenuOffset)
        Me.__BuildControl__control72(__ctrl.ItemStyle)
        Me.__BuildControl__control73(__ctrl.SubMenuItemStyle)
        Me.__BuildControl__control74(__ctrl.HorizontalPopOutImage)
        Me.__BuildControl__control75(__ctrl.VerticalPopOutImage)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Border color of a hovered item. It is the same gray (242, 242, 242) that
    ''' __BuildControl__control78 gives its background, so the border does not stand apart from the
    ''' fill.
    ''' </summary>
    Private Sub __BuildControl__control79(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
        __ctrl.BorderColor = System.Drawing.Color.FromArgb(242, 242, 242)
    End Sub
    
    Private Sub __BuildControl__control78(ByVal __ctrl As DevExpress.Web.ASPxClasses.AppearanceSelectedStyle)
        __ctrl.BackColor = System.Drawing.Color.FromArgb(242, 242, 242)
        Me.__BuildControl__control79(__ctrl.Border)
    End Sub
    
    Private Sub __BuildControl__control81(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
        __ctrl.BorderColor = System.Drawing.Color.FromArgb(216, 216, 216)
    End Sub
    
    ''' <summary>
    ''' Selected items use (216, 216, 216) for both background and border, darker than the hover
    ''' gray, with black text.
    ''' </summary>
    Private Sub __BuildControl__control80(ByVal __ctrl As DevExpress.Web.ASPxClasses.AppearanceSelectedStyle)
        __ctrl.BackColor = System.Drawing.Color.FromArgb(216, 216, 216)
        __ctrl.ForeColor = System.Drawing.Color.Black
        Me.__BuildControl__control81(__ctrl.Border)
    End Sub
    
    ''' <summary>
    ''' Sets the hover style first, then the selected style; each goes to its own object inside
    ''' ItemStyle.
    ''' </summary>
    Private Sub __BuildControl__control77(ByVal __ctrl As DevExpress.Web.ASPxMenu.MenuItemStyle)
        Me.__BuildControl__control78(__ctrl.HoverStyle)
        Me.__BuildControl__control80(__ctrl.SelectedStyle)
    End Sub
    
    Private Sub __BuildControl__control82(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
        __ctrl.BorderColor = System.Drawing.Color.FromArgb(157, 157, 157)
    End Sub
    
    Private Sub __BuildControl__control83(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.Padding = New System.Web.UI.WebControls.Unit(1, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Builder for the menu with SkinID Appearance. It sets no CssFilePath, CssPostfix or
    ''' ImageFolder, so those keep whatever values the control already had. It makes the menu
    ''' vertical and 150 px wide, white with gray (102, 102, 102) text.
    ''' </summary>
    Private Function __BuildControl__control76(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxMenu.ASPxMenu = CType(ctrl,DevExpress.Web.ASPxMenu.ASPxMenu)
        __ctrl.BackColor = System.Drawing.Color.White
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(102, 102, 102)
        __ctrl.Orientation = DevExpress.Web.ASPxMenu.Orientation.Vertical
        __ctrl.Width = New System.Web.UI.WebControls.Unit(150, System.Web.UI.WebControls.UnitType.Pixel)
        Me.__BuildControl__control77(__ctrl.ItemStyle)
        ' Outer border color (157, 157, 157); this skin does not set the border width or style.
        Me.__BuildControl__control82(__ctrl.Border)
        Me.__BuildControl__control83(__ctrl.Paddings)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Separator paddings for the IconMenu skin. The general Padding is 7 px, and top and bottom
    ''' are given their own values of 2 px and 0 px.
    ''' </summary>
    Private Sub __BuildControl__control85(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.Padding = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingTop = New System.Web.UI.WebControls.Unit(2, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingBottom = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Builder for the menu with SkinID IconMenu. It switches off the default appearance and relies
    ''' on its own style sheet. It shows automatic separators between root items only, makes the
    ''' item content bounds act as the link, and turns off automatic postback on item clicks.
    ''' </summary>
    Private Function __BuildControl__control84(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxMenu.ASPxMenu = CType(ctrl,DevExpress.Web.ASPxMenu.ASPxMenu)
        __ctrl.AutoSeparators = DevExpress.Web.ASPxMenu.AutoSeparatorMode.RootOnly
        __ctrl.EnableDefaultAppearance = false
        __ctrl.ItemLinkMode = DevExpress.Web.ASPxClasses.ItemLinkMode.ContentBounds
        __ctrl.AutoPostBack = false
        ' Fixed style sheet path with no {0} placeholder, paired with the Demo postfix. The same
        ' file is in the linked style sheet list.
        __ctrl.CssFilePath = "~/App_Themes/Glass/MenuInternal/IconMenu/styles.css"
        __ctrl.CssPostfix = "Demo"
        Me.__BuildControl__control85(__ctrl.SeparatorPaddings)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Group content paddings for the plain NavBar skin: 1 px left and right, 2 px top and bottom.
    ''' </summary>
    Private Sub __BuildControl__control88(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(1, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingRight = New System.Web.UI.WebControls.Unit(1, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingBottom = New System.Web.UI.WebControls.Unit(2, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingTop = New System.Web.UI.WebControls.Unit(2, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control87(ByVal __ctrl As DevExpress.Web.ASPxNavBar.GroupContentStyle)
        Me.__BuildControl__control88(__ctrl.Paddings)
    End Sub
    
    ''' <summary>
    ''' Collapse image size of 16 by 16 px, with no URL set here. __BuildControl__control90 gives
    ''' the expand image the same size.
    ''' </summary>
    Private Sub __BuildControl__control89(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(16, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(16, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control90(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(16, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(16, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxNavBar key. Groups touch each other with 0 px spacing, and the
    ''' usual path, postfix and image folder settings come before the content paddings and image
    ''' sizes.
    ''' </summary>
    Private Function __BuildControl__control86(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxNavBar.ASPxNavBar = CType(ctrl,DevExpress.Web.ASPxNavBar.ASPxNavBar)
        __ctrl.CssPostfix = "Glass"
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.GroupSpacing = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.ImageFolder = "~/App_Themes/Glass/{0}/"
        Me.__BuildControl__control87(__ctrl.GroupContentStyle)
        Me.__BuildControl__control89(__ctrl.CollapseImage)
        Me.__BuildControl__control90(__ctrl.ExpandImage)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Items inside groups of the MainMenu NavBar sit 3 px apart.
    ''' </summary>
    Private Sub __BuildControl__control92(ByVal __ctrl As DevExpress.Web.ASPxNavBar.GroupContentStyle)
        __ctrl.ItemSpacing = New System.Web.UI.WebControls.Unit(3, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' The handler is a JavaScript function literal that runs in the browser after a group expands
    ''' or collapses. It calls a global MoveFooter, so every page using the MainMenu NavBar skin
    ''' must define that function, or each expand and collapse raises a script error.
    ''' </summary>
    Private Sub __BuildControl__control93(ByVal __ctrl As DevExpress.Web.ASPxNavBar.NavBarClientSideEvents)
        __ctrl.ExpandedChanged = "function(s, e) {" & vbCrLf & "        MoveFooter();" & vbCrLf & "    }"
    End Sub
    
    ''' <summary>
    ''' Collapse button for the MainMenu NavBar: a PNG 14 px wide and 16 px high, from the
    ''' NavBarInternal/MainMenu folder.
    ''' </summary>
    Private Sub __BuildControl__control94(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(16, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/NavBarInternal/MainMenu/CollapseButton.png"
    End Sub
    
    ''' <summary>
    ''' The expand image has a URL but is sized 0 by 0 px, so it takes up no room when drawn at that
    ''' size. The collapse button from __BuildControl__control94 is 14 by 16 px.
    ''' </summary>
    Private Sub __BuildControl__control95(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/NavBarInternal/MainMenu/ExpandButton.gif"
    End Sub
    
    ''' <summary>
    ''' Builder for the NavBar with SkinID MainMenu. It makes the bar full-width with no group
    ''' spacing and no default appearance, gives it its own style sheet and the Demo postfix, and
    ''' adds a client-side ExpandedChanged handler.
    ''' </summary>
    Private Function __BuildControl__control91(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxNavBar.ASPxNavBar = CType(ctrl,DevExpress.Web.ASPxNavBar.ASPxNavBar)
        __ctrl.GroupSpacing = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        ' AutoCollapse is switched on for this skin; the plain NavBar skin leaves it as it was.
        __ctrl.AutoCollapse = true
        __ctrl.EnableDefaultAppearance = false
        ' With EncodeHtml false, text in this NavBar's groups and items is written to the page as
        ' markup. Characters such as < and & in captions are treated as HTML rather than shown
        ' literally.
        __ctrl.EncodeHtml = false
        ' Width is 100 percent of the container.
        __ctrl.Width = New System.Web.UI.WebControls.Unit(100, System.Web.UI.WebControls.UnitType.Percentage)
        __ctrl.CssFilePath = "~/App_Themes/Glass/NavBarInternal/MainMenu/styles.css"
        __ctrl.CssPostfix = "Demo"
        Me.__BuildControl__control92(__ctrl.GroupContentStyle)
        ' Wires the client-side ExpandedChanged handler described on __BuildControl__control93; it
        ' is set on every NavBar skinned as MainMenu.
        Me.__BuildControl__control93(__ctrl.ClientSideEvents)
        Me.__BuildControl__control94(__ctrl.CollapseImage)
        Me.__BuildControl__control95(__ctrl.ExpandImage)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Back-to-top image of the news control: ncBackToTop.png from the Web folder at 16 by 16 px.
    ''' </summary>
    Private Sub __BuildControl__control97(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(16, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(16, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/Web/ncBackToTop.png"
    End Sub
    
    ''' <summary>
    ''' Puts 2 px spacing on the item date style.
    ''' </summary>
    Private Sub __BuildControl__control98(ByVal __ctrl As DevExpress.Web.ASPxHeadline.HeadlineDateStyle)
        __ctrl.Spacing = New System.Web.UI.WebControls.Unit(2, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Sets the news pager's item spacing and spacing to 2 px. __BuildControl__control109 later
    ''' writes 4 px to the same PagerStyle, so these values do not survive the builder.
    ''' </summary>
    Private Sub __BuildControl__control99(ByVal __ctrl As DevExpress.Web.ASPxPager.PagerStyle)
        __ctrl.ItemSpacing = New System.Web.UI.WebControls.Unit(2, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Spacing = New System.Web.UI.WebControls.Unit(2, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' News control border: 1 px solid silver.
    ''' </summary>
    Private Sub __BuildControl__control100(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
        __ctrl.BorderWidth = New System.Web.UI.WebControls.Unit(1, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.BorderStyle = System.Web.UI.WebControls.BorderStyle.Solid
        __ctrl.BorderColor = System.Drawing.Color.Silver
    End Sub
    
    ''' <summary>
    ''' Sets the tail image URL only (ncTail.gif), with no width or height, unlike the headline tail
    ''' image.
    ''' </summary>
    Private Sub __BuildControl__control102(ByVal __ctrl As DevExpress.Web.ASPxHeadline.HeadlineTailImageProperties)
        __ctrl.Url = "~/App_Themes/Glass/Web/ncTail.gif"
    End Sub
    
    Private Sub __BuildControl__control101(ByVal __ctrl As DevExpress.Web.ASPxNewsControl.NewsItemSettings)
        Me.__BuildControl__control102(__ctrl.TailImage)
    End Sub
    
    ''' <summary>
    ''' The First button stays visible with its text cleared; the Last, Next and Prev helpers that
    ''' follow do the same.
    ''' </summary>
    Private Sub __BuildControl__control104(ByVal __ctrl As DevExpress.Web.ASPxPager.FirstButtonProperties)
        __ctrl.Text = ""
        __ctrl.Visible = true
    End Sub
    
    ''' <summary>
    ''' Clears both summary texts.
    ''' </summary>
    Private Sub __BuildControl__control105(ByVal __ctrl As DevExpress.Web.ASPxPager.SummaryProperties)
        __ctrl.AllPagesText = ""
        __ctrl.Text = ""
    End Sub
    
    ''' <summary>
    ''' The Last button also puts its image on the left side.
    ''' </summary>
    Private Sub __BuildControl__control106(ByVal __ctrl As DevExpress.Web.ASPxPager.LastButtonProperties)
        __ctrl.ImagePosition = DevExpress.Web.ASPxPager.PagerButtonImagePosition.Left
        __ctrl.Text = ""
        __ctrl.Visible = true
    End Sub
    
    Private Sub __BuildControl__control107(ByVal __ctrl As DevExpress.Web.ASPxPager.NextButtonProperties)
        __ctrl.Visible = true
        __ctrl.Text = ""
    End Sub
    
    Private Sub __BuildControl__control108(ByVal __ctrl As DevExpress.Web.ASPxPager.PrevButtonProperties)
        __ctrl.Visible = true
        __ctrl.Text = ""
    End Sub
    
    ''' <summary>
    ''' News pager settings. CurrentPageNumberFormat holds a lone {0} placeholder, so if the page
    ''' number 3 is formatted into it, the current page reads just 3. ShowDefaultImages is turned
    ''' on.
    ''' </summary>
    Private Sub __BuildControl__control103(ByVal __ctrl As DevExpress.Web.ASPxPager.PagerSettingsEx)
        __ctrl.CurrentPageNumberFormat = "{0}"
        __ctrl.ShowDefaultImages = true
        Me.__BuildControl__control104(__ctrl.FirstPageButton)
        Me.__BuildControl__control105(__ctrl.Summary)
        Me.__BuildControl__control106(__ctrl.LastPageButton)
        Me.__BuildControl__control107(__ctrl.NextPageButton)
        Me.__BuildControl__control108(__ctrl.PrevPageButton)
    End Sub
    
    Private Sub __BuildControl__control109(ByVal __ctrl As DevExpress.Web.ASPxPager.PagerStyle)
        __ctrl.ItemSpacing = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Spacing = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxNewsControl key. It sets 20 px between the pager panel and the
    ''' items, plus the path and image folder settings. It then styles the back-to-top image, date
    ''' style, pager style, border, item tail image and pager buttons.
    ''' </summary>
    Private Function __BuildControl__control96(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxNewsControl.ASPxNewsControl = CType(ctrl,DevExpress.Web.ASPxNewsControl.ASPxNewsControl)
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.PagerPanelSpacing = New System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.CssPostfix = "Glass"
        __ctrl.ImageFolder = "~/App_Themes/Glass/{0}/"
        Me.__BuildControl__control97(__ctrl.BackToTopImage)
        Me.__BuildControl__control98(__ctrl.ItemDateStyle)
        Me.__BuildControl__control99(__ctrl.PagerStyle)
        ' Runs after __BuildControl__control99 on the same PagerStyle object, so its 4 px
        ' ItemSpacing and Spacing replace the 2 px set there. With the two calls swapped, the
        ' pager would end at 2 px.
        Me.__BuildControl__control109(__ctrl.PagerStyle)
        Me.__BuildControl__control100(__ctrl.Border)
        Me.__BuildControl__control101(__ctrl.ItemSettings)
        Me.__BuildControl__control103(__ctrl.PagerSettings)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Left padding of 0 on the plain page control.
    ''' </summary>
    Private Sub __BuildControl__control111(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Content border color (73, 134, 162) for the plain page control; the width and style are left
    ''' as they were.
    ''' </summary>
    Private Sub __BuildControl__control113(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
        __ctrl.BorderColor = System.Drawing.Color.FromArgb(73, 134, 162)
    End Sub
    
    Private Sub __BuildControl__control112(ByVal __ctrl As DevExpress.Web.ASPxTabControl.ContentStyle)
        Me.__BuildControl__control113(__ctrl.Border)
    End Sub
    
    ''' <summary>
    ''' Centers the tab captions horizontally.
    ''' </summary>
    Private Sub __BuildControl__control114(ByVal __ctrl As DevExpress.Web.ASPxTabControl.TabStyle)
        __ctrl.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxPageControl key. It sets no spacing between tabs, the shared path
    ''' patterns and postfix, then the paddings, content border color and tab alignment.
    ''' </summary>
    Private Function __BuildControl__control110(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxTabControl.ASPxPageControl = CType(ctrl,DevExpress.Web.ASPxTabControl.ASPxPageControl)
        __ctrl.TabSpacing = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.CssPostfix = "Glass"
        __ctrl.ImageFolder = "~/App_Themes/Glass/{0}/"
        Me.__BuildControl__control111(__ctrl.Paddings)
        Me.__BuildControl__control112(__ctrl.ContentStyle)
        Me.__BuildControl__control114(__ctrl.TabStyle)
        Return __ctrl
    End Function
    
    Private Sub __BuildControl__control116(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' SourceCode content frame: 1 px solid in (112, 138, 160), set on the whole border.
    ''' </summary>
    Private Sub __BuildControl__control118(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
        __ctrl.BorderColor = System.Drawing.Color.FromArgb(112, 138, 160)
        __ctrl.BorderStyle = System.Web.UI.WebControls.BorderStyle.Solid
        __ctrl.BorderWidth = New System.Web.UI.WebControls.Unit(1, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Right side border width of 0 px for the SourceCode content; __BuildControl__control120 does
    ''' the same for the bottom side.
    ''' </summary>
    Private Sub __BuildControl__control119(ByVal __ctrl As DevExpress.Web.ASPxClasses.Border)
        __ctrl.BorderWidth = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control120(ByVal __ctrl As DevExpress.Web.ASPxClasses.Border)
        __ctrl.BorderWidth = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' The general padding is 0, and top and left are given their own 3 px values.
    ''' </summary>
    Private Sub __BuildControl__control121(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.Padding = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingTop = New System.Web.UI.WebControls.Unit(3, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(3, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Sets the whole-border line first, then zero widths on the right and bottom side objects,
    ''' then the content paddings. Top and left receive no side value of their own, leaving them
    ''' with the 1 px line from __BuildControl__control118.
    ''' </summary>
    Private Sub __BuildControl__control117(ByVal __ctrl As DevExpress.Web.ASPxTabControl.ContentStyle)
        Me.__BuildControl__control118(__ctrl.Border)
        Me.__BuildControl__control119(__ctrl.BorderRight)
        Me.__BuildControl__control120(__ctrl.BorderBottom)
        Me.__BuildControl__control121(__ctrl.Paddings)
    End Sub
    
    ''' <summary>
    ''' Builder for the page control with SkinID SourceCode. It is 606 px wide with 3 px between
    ''' tabs and the default appearance off. It uses its own style sheet with the Demo postfix and
    ''' has callbacks on.
    ''' </summary>
    Private Function __BuildControl__control115(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxTabControl.ASPxPageControl = CType(ctrl,DevExpress.Web.ASPxTabControl.ASPxPageControl)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(606, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.TabSpacing = New System.Web.UI.WebControls.Unit(3, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.EnableDefaultAppearance = false
        ' Makes the first tab active whenever this skin runs, which replaces any ActiveTabIndex
        ' the control already held at that time.
        __ctrl.ActiveTabIndex = 0
        ' EnableCallBacks is turned on for this skin; the plain page control skin does not set it.
        __ctrl.EnableCallBacks = true
        __ctrl.CssFilePath = "~/App_Themes/Glass/PageControlInternal/SourceCode/styles.css"
        __ctrl.CssPostfix = "Demo"
        Me.__BuildControl__control116(__ctrl.Paddings)
        Me.__BuildControl__control117(__ctrl.ContentStyle)
        Return __ctrl
    End Function
    
    Private Sub __BuildControl__control124(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImagePropertiesEx)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(18, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(30, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control123(ByVal __ctrl As DevExpress.Web.ASPxPager.AllButtonProperties)
        Me.__BuildControl__control124(__ctrl.Image)
    End Sub
    
    Private Sub __BuildControl__control126(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImagePropertiesEx)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(18, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control125(ByVal __ctrl As DevExpress.Web.ASPxPager.NextButtonProperties)
        Me.__BuildControl__control126(__ctrl.Image)
    End Sub
    
    Private Sub __BuildControl__control128(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImagePropertiesEx)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(18, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control127(ByVal __ctrl As DevExpress.Web.ASPxPager.PrevButtonProperties)
        Me.__BuildControl__control128(__ctrl.Image)
    End Sub
    
    Private Sub __BuildControl__control130(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImagePropertiesEx)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(18, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(22, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control129(ByVal __ctrl As DevExpress.Web.ASPxPager.FirstButtonProperties)
        Me.__BuildControl__control130(__ctrl.Image)
    End Sub
    
    Private Sub __BuildControl__control132(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImagePropertiesEx)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(18, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(22, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control131(ByVal __ctrl As DevExpress.Web.ASPxPager.LastButtonProperties)
        Me.__BuildControl__control132(__ctrl.Image)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxPager key. The page number format is a lone {0}, and the five
    ''' button image sizes repeat the DataView pager's. They are set in the order All, Next, Prev,
    ''' First, Last; each goes to its own object, so the order has no effect.
    ''' </summary>
    Private Function __BuildControl__control122(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxPager.ASPxPager = CType(ctrl,DevExpress.Web.ASPxPager.ASPxPager)
        __ctrl.CurrentPageNumberFormat = "{0}"
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.CssPostfix = "Glass"
        __ctrl.ImageFolder = "~/App_Themes/Glass/{0}/"
        Me.__BuildControl__control123(__ctrl.AllButton)
        Me.__BuildControl__control125(__ctrl.NextPageButton)
        Me.__BuildControl__control127(__ctrl.PrevPageButton)
        Me.__BuildControl__control129(__ctrl.FirstPageButton)
        Me.__BuildControl__control131(__ctrl.LastPageButton)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Popup header paddings: 1 px top, 6 px right, 10 px left; the bottom is not set.
    ''' </summary>
    Private Sub __BuildControl__control135(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingTop = New System.Web.UI.WebControls.Unit(1, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingRight = New System.Web.UI.WebControls.Unit(6, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(10, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control134(ByVal __ctrl As DevExpress.Web.ASPxPopupControl.PopupWindowStyle)
        Me.__BuildControl__control135(__ctrl.Paddings)
    End Sub
    
    ''' <summary>
    ''' Close button image of 17 by 17 px; the size grip in __BuildControl__control137 is 11 by 11
    ''' px. Neither sets a URL.
    ''' </summary>
    Private Sub __BuildControl__control136(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(17, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(17, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control137(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(11, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(11, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxPopupControl key. It sets the shared paths and postfix, then the
    ''' header paddings and the two image sizes.
    ''' </summary>
    Private Function __BuildControl__control133(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxPopupControl.ASPxPopupControl = CType(ctrl,DevExpress.Web.ASPxPopupControl.ASPxPopupControl)
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.CssPostfix = "Glass"
        __ctrl.ImageFolder = "~/App_Themes/Glass/{0}/"
        Me.__BuildControl__control134(__ctrl.HeaderStyle)
        Me.__BuildControl__control136(__ctrl.CloseButtonImage)
        Me.__BuildControl__control137(__ctrl.SizeGripImage)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Sub-menu style for ASPxPopupMenu, with the same background, gutter and separator values that
    ''' __BuildControl__control70 gives the plain ASPxMenu.
    ''' </summary>
    Private Sub __BuildControl__control139(ByVal __ctrl As DevExpress.Web.ASPxMenu.MenuStyle)
        __ctrl.BackColor = System.Drawing.Color.FromArgb(237, 243, 244)
        __ctrl.GutterWidth = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.SeparatorColor = System.Drawing.Color.FromArgb(126, 172, 177)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxPopupMenu key. GutterWidth and SeparatorColor are set on the
    ''' control and again on its SubMenuStyle with identical values, so changing one without the
    ''' other would let the two disagree.
    ''' </summary>
    Private Function __BuildControl__control138(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxMenu.ASPxPopupMenu = CType(ctrl,DevExpress.Web.ASPxMenu.ASPxPopupMenu)
        __ctrl.ImageFolder = "~/App_Themes/Glass/{0}/"
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.GutterWidth = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.CssPostfix = "Glass"
        __ctrl.SeparatorColor = System.Drawing.Color.FromArgb(126, 172, 177)
        Me.__BuildControl__control139(__ctrl.SubMenuStyle)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builder for ASPxRadioButton. Besides the postfix and path, it sets CssClass to Glass; among
    ''' these skins, only the two radio button builders set CssClass.
    ''' </summary>
    Private Function __BuildControl__control140(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxEditors.ASPxRadioButton = CType(ctrl,DevExpress.Web.ASPxEditors.ASPxRadioButton)
        __ctrl.CssClass = "Glass"
        __ctrl.CssPostfix = "Glass"
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Builder for ASPxRadioButtonList, with the same three settings as the ASPxRadioButton skin.
    ''' </summary>
    Private Function __BuildControl__control141(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxEditors.ASPxRadioButtonList = CType(ctrl,DevExpress.Web.ASPxEditors.ASPxRadioButtonList)
        __ctrl.CssClass = "Glass"
        __ctrl.CssPostfix = "Glass"
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Sets the outer border style to None for the plain round panel; its look comes from the
    ''' corner and edge images set below.
    ''' </summary>
    Private Sub __BuildControl__control143(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
        __ctrl.BorderStyle = System.Web.UI.WebControls.BorderStyle.None
    End Sub
    
    ''' <summary>
    ''' Content padding of 10 px top and 4 px left; right and bottom are not set.
    ''' </summary>
    Private Sub __BuildControl__control144(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingTop = New System.Web.UI.WebControls.Unit(10, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Left edge background: rpLeftEdge.gif shown once with no repeat, anchored bottom-left.
    ''' </summary>
    Private Sub __BuildControl__control146(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.NoRepeat
        __ctrl.VerticalPosition = "bottom"
        __ctrl.HorizontalPosition = "left"
        __ctrl.ImageUrl = "~/App_Themes/Glass/Web/rpLeftEdge.gif"
    End Sub
    
    ''' <summary>
    ''' The PanelPart helpers in this panel hand the part's BackgroundImage to a second helper; the
    ''' same pattern is used for the other edges and the header parts.
    ''' </summary>
    Private Sub __BuildControl__control145(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control146(__ctrl.BackgroundImage)
    End Sub
    
    ''' <summary>
    ''' Bottom-right corner image rpBottomRightCorner.png at 5 by 5 px; the other three corners of
    ''' this skin use the same size.
    ''' </summary>
    Private Sub __BuildControl__control147(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/Web/rpBottomRightCorner.png"
    End Sub
    
    ''' <summary>
    ''' The bottom edge background repeats horizontally and is anchored to the bottom.
    ''' </summary>
    Private Sub __BuildControl__control149(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatX
        __ctrl.VerticalPosition = "bottom"
        __ctrl.ImageUrl = "~/App_Themes/Glass/Web/rpBottomBack.gif"
    End Sub
    
    ''' <summary>
    ''' The bottom edge also gets the color (215, 233, 241), the same as the right edge in
    ''' __BuildControl__control157.
    ''' </summary>
    Private Sub __BuildControl__control148(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        __ctrl.BackColor = System.Drawing.Color.FromArgb(215, 233, 241)
        Me.__BuildControl__control149(__ctrl.BackgroundImage)
    End Sub
    
    ''' <summary>
    ''' The content background repeats horizontally and is anchored to the bottom.
    ''' </summary>
    Private Sub __BuildControl__control151(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatX
        __ctrl.VerticalPosition = "bottom"
        __ctrl.ImageUrl = "~/App_Themes/Glass/Web/rpContentBack.gif"
    End Sub
    
    Private Sub __BuildControl__control150(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control151(__ctrl.BackgroundImage)
    End Sub
    
    ''' <summary>
    ''' Header content background rpHeaderBack.gif, repeated horizontally at the bottom;
    ''' __BuildControl__control163 gives HeaderStyle the same image.
    ''' </summary>
    Private Sub __BuildControl__control153(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatX
        __ctrl.VerticalPosition = "bottom"
        __ctrl.ImageUrl = "~/App_Themes/Glass/Web/rpHeaderBack.gif"
    End Sub
    
    Private Sub __BuildControl__control152(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control153(__ctrl.BackgroundImage)
    End Sub
    
    ''' <summary>
    ''' The header right edge sets an image and vertical position but no Repeat, so its repeat mode
    ''' is whatever the object already held.
    ''' </summary>
    Private Sub __BuildControl__control155(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.VerticalPosition = "bottom"
        __ctrl.ImageUrl = "~/App_Themes/Glass/Web/rpHeaderRightEdge.gif"
    End Sub
    
    Private Sub __BuildControl__control154(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control155(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control156(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/Web/rpTopLeftCorner.png"
    End Sub
    
    ''' <summary>
    ''' The right edge background repeats vertically and is anchored bottom-right, matching the
    ''' bottom anchoring of the left edge.
    ''' </summary>
    Private Sub __BuildControl__control158(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatY
        __ctrl.VerticalPosition = "bottom"
        __ctrl.HorizontalPosition = "right"
        __ctrl.ImageUrl = "~/App_Themes/Glass/Web/rpRightEdge.gif"
    End Sub
    
    Private Sub __BuildControl__control157(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        __ctrl.BackColor = System.Drawing.Color.FromArgb(215, 233, 241)
        Me.__BuildControl__control158(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control159(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/Web/rpTopRightCorner.png"
    End Sub
    
    ''' <summary>
    ''' The top edge gets only a white color, no image.
    ''' </summary>
    Private Sub __BuildControl__control160(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        __ctrl.BackColor = System.Drawing.Color.White
    End Sub
    
    ''' <summary>
    ''' Header paddings: 0 top and bottom, 2 px left; right is not set.
    ''' </summary>
    Private Sub __BuildControl__control162(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingTop = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingBottom = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(2, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control163(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatX
        __ctrl.VerticalPosition = "bottom"
        __ctrl.ImageUrl = "~/App_Themes/Glass/Web/rpHeaderBack.gif"
    End Sub
    
    Private Sub __BuildControl__control164(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
        __ctrl.BorderStyle = System.Web.UI.WebControls.BorderStyle.None
    End Sub
    
    ''' <summary>
    ''' Header top border: 1 px solid in (126, 172, 177), the same color this theme uses for menu
    ''' separators.
    ''' </summary>
    Private Sub __BuildControl__control165(ByVal __ctrl As DevExpress.Web.ASPxClasses.Border)
        __ctrl.BorderWidth = New System.Web.UI.WebControls.Unit(1, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.BorderStyle = System.Web.UI.WebControls.BorderStyle.Solid
        __ctrl.BorderColor = System.Drawing.Color.FromArgb(126, 172, 177)
    End Sub
    
    ''' <summary>
    ''' Header look: white and 23 px high, then paddings, background image, the whole border set to
    ''' None, and finally a separate top border. The top side is its own object apart from the whole
    ''' border, giving the header a line along its top while the rest stays None.
    ''' </summary>
    Private Sub __BuildControl__control161(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.HeaderStyle)
        __ctrl.BackColor = System.Drawing.Color.White
        __ctrl.Height = New System.Web.UI.WebControls.Unit(23, System.Web.UI.WebControls.UnitType.Pixel)
        Me.__BuildControl__control162(__ctrl.Paddings)
        Me.__BuildControl__control163(__ctrl.BackgroundImage)
        Me.__BuildControl__control164(__ctrl.Border)
        Me.__BuildControl__control165(__ctrl.BorderTop)
    End Sub
    
    ''' <summary>
    ''' The header left edge background repeats horizontally, not vertically like the panel's left
    ''' and right edges.
    ''' </summary>
    Private Sub __BuildControl__control167(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatX
        __ctrl.VerticalPosition = "bottom"
        __ctrl.ImageUrl = "~/App_Themes/Glass/Web/rpHeaderLeftEdge.gif"
    End Sub
    
    Private Sub __BuildControl__control166(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control167(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control168(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/Web/rpBottomLeftCorner.png"
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxRoundPanel key. With ShowDefaultImages false, the panel uses the
    ''' images given here: all four corners at 5 by 5 px, plus backgrounds for the left, right,
    ''' bottom, content and header parts. The fifteen helper calls each target a separate part, so
    ''' their order does not matter.
    ''' </summary>
    Private Function __BuildControl__control142(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = CType(ctrl,DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel)
        __ctrl.CssPostfix = "Glass"
        __ctrl.ShowDefaultImages = false
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        Me.__BuildControl__control143(__ctrl.Border)
        Me.__BuildControl__control144(__ctrl.ContentPaddings)
        Me.__BuildControl__control145(__ctrl.LeftEdge)
        Me.__BuildControl__control147(__ctrl.BottomRightCorner)
        Me.__BuildControl__control148(__ctrl.BottomEdge)
        Me.__BuildControl__control150(__ctrl.Content)
        Me.__BuildControl__control152(__ctrl.HeaderContent)
        Me.__BuildControl__control154(__ctrl.HeaderRightEdge)
        Me.__BuildControl__control156(__ctrl.TopLeftCorner)
        Me.__BuildControl__control157(__ctrl.RightEdge)
        Me.__BuildControl__control159(__ctrl.TopRightCorner)
        Me.__BuildControl__control160(__ctrl.TopEdge)
        Me.__BuildControl__control161(__ctrl.HeaderStyle)
        Me.__BuildControl__control166(__ctrl.HeaderLeftEdge)
        Me.__BuildControl__control168(__ctrl.BottomLeftCorner)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' The ActionPanel sets a border width of 0; its frame comes from 8 px corner images and edge
    ''' backgrounds.
    ''' </summary>
    Private Sub __BuildControl__control170(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
        __ctrl.BorderWidth = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Content padding of 6 px on every side.
    ''' </summary>
    Private Sub __BuildControl__control171(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.Padding = New System.Web.UI.WebControls.Unit(6, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' The left edge repeats vertically, and so does the right edge in __BuildControl__control180;
    ''' the top and bottom backgrounds repeat horizontally.
    ''' </summary>
    Private Sub __BuildControl__control173(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatY
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/ActionPanel/Left.gif"
    End Sub
    
    Private Sub __BuildControl__control172(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control173(__ctrl.BackgroundImage)
    End Sub
    
    ''' <summary>
    ''' ActionPanel corners are 8 by 8 px, larger than the 5 px corners of the plain skin.
    ''' </summary>
    Private Sub __BuildControl__control174(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(8, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(8, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/ActionPanel/BottomRightCorner.png"
    End Sub
    
    Private Sub __BuildControl__control176(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatX
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/ActionPanel/MiddleBottom.gif"
    End Sub
    
    Private Sub __BuildControl__control175(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control176(__ctrl.BackgroundImage)
    End Sub
    
    ''' <summary>
    ''' Content color (241, 241, 241), with no image.
    ''' </summary>
    Private Sub __BuildControl__control177(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        __ctrl.BackColor = System.Drawing.Color.FromArgb(241, 241, 241)
    End Sub
    
    Private Sub __BuildControl__control178(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(8, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(8, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/ActionPanel/TopLeftCorner.png"
    End Sub
    
    Private Sub __BuildControl__control180(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatY
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/ActionPanel/Right.gif"
    End Sub
    
    Private Sub __BuildControl__control179(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control180(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control181(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(8, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(8, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/ActionPanel/TopRightCorner.png"
    End Sub
    
    Private Sub __BuildControl__control183(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatX
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/ActionPanel/MiddleTop.gif"
    End Sub
    
    Private Sub __BuildControl__control182(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control183(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control184(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(8, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(8, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/ActionPanel/BottomLeftCorner.png"
    End Sub
    
    ''' <summary>
    ''' Builder for the round panel with SkinID ActionPanel. It sets no CssFilePath or CssPostfix,
    ''' switches the default appearance off and hides the header, so its look comes from the frame
    ''' parts and content set here.
    ''' </summary>
    Private Function __BuildControl__control169(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = CType(ctrl,DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel)
        ' The font size is in points (8 pt), whereas other sizes in this theme are in pixels; the
        ' text color is (112, 113, 113).
        __ctrl.Font.Size = New System.Web.UI.WebControls.FontUnit(New System.Web.UI.WebControls.Unit(8, System.Web.UI.WebControls.UnitType.Point))
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(112, 113, 113)
        __ctrl.EnableDefaultAppearance = false
        __ctrl.ShowHeader = false
        Me.__BuildControl__control170(__ctrl.Border)
        Me.__BuildControl__control171(__ctrl.ContentPaddings)
        Me.__BuildControl__control172(__ctrl.LeftEdge)
        Me.__BuildControl__control174(__ctrl.BottomRightCorner)
        Me.__BuildControl__control175(__ctrl.BottomEdge)
        Me.__BuildControl__control177(__ctrl.Content)
        Me.__BuildControl__control178(__ctrl.TopLeftCorner)
        Me.__BuildControl__control179(__ctrl.RightEdge)
        Me.__BuildControl__control181(__ctrl.TopRightCorner)
        Me.__BuildControl__control182(__ctrl.TopEdge)
        Me.__BuildControl__control184(__ctrl.BottomLeftCorner)
        Return __ctrl
    End Function
    
    Private Sub __BuildControl__control186(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
        __ctrl.BorderWidth = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' ControlPanel content padding: 17 px top and bottom, 10 px left and right.
    ''' </summary>
    Private Sub __BuildControl__control187(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingTop = New System.Web.UI.WebControls.Unit(17, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingBottom = New System.Web.UI.WebControls.Unit(17, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(10, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingRight = New System.Web.UI.WebControls.Unit(10, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' ControlPanel content color (237, 243, 244), the same value as the menu sub-menu background.
    ''' </summary>
    Private Sub __BuildControl__control188(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        __ctrl.BackColor = System.Drawing.Color.FromArgb(237, 243, 244)
    End Sub
    
    Private Sub __BuildControl__control190(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/ControlPanel/MiddleBottom.gif"
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatX
    End Sub
    
    Private Sub __BuildControl__control189(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control190(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control192(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/ControlPanel/MiddleTop.gif"
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatX
    End Sub
    
    Private Sub __BuildControl__control191(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control192(__ctrl.BackgroundImage)
    End Sub
    
    ''' <summary>
    ''' ControlPanel corners are 5 by 5 px. Height, URL and width are set in that order, which has
    ''' no effect on the result.
    ''' </summary>
    Private Sub __BuildControl__control193(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/ControlPanel/TopLeftCorner.png"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control195(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/ControlPanel/Left.gif"
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatY
    End Sub
    
    Private Sub __BuildControl__control194(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control195(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control196(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/ControlPanel/TopRightCorner.png"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control197(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/ControlPanel/BottomRightCorner.png"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control199(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/ControlPanel/Right.gif"
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatY
    End Sub
    
    Private Sub __BuildControl__control198(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control199(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control200(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/ControlPanel/BottomLeftCorner.png"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Builder for the round panel with SkinID ControlPanel. It is full width with no header, no
    ''' default appearance and a border width of 0. Its images come from
    ''' RoundPanelInternal/ControlPanel for four corners and four edges.
    ''' </summary>
    Private Function __BuildControl__control185(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = CType(ctrl,DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(100, System.Web.UI.WebControls.UnitType.Percentage)
        __ctrl.EnableDefaultAppearance = false
        __ctrl.ShowHeader = false
        Me.__BuildControl__control186(__ctrl.Border)
        Me.__BuildControl__control187(__ctrl.ContentPaddings)
        Me.__BuildControl__control188(__ctrl.Content)
        Me.__BuildControl__control189(__ctrl.BottomEdge)
        Me.__BuildControl__control191(__ctrl.TopEdge)
        Me.__BuildControl__control193(__ctrl.TopLeftCorner)
        Me.__BuildControl__control194(__ctrl.LeftEdge)
        Me.__BuildControl__control196(__ctrl.TopRightCorner)
        Me.__BuildControl__control197(__ctrl.BottomRightCorner)
        Me.__BuildControl__control198(__ctrl.RightEdge)
        Me.__BuildControl__control200(__ctrl.BottomLeftCorner)
        Return __ctrl
    End Function
    
    Private Sub __BuildControl__control202(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
        __ctrl.BorderWidth = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' HeaderPanel content padding: 3 px top, 5 px bottom, 9 px left and right.
    ''' </summary>
    Private Sub __BuildControl__control203(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingBottom = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(9, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingRight = New System.Web.UI.WebControls.Unit(9, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingTop = New System.Web.UI.WebControls.Unit(3, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control205(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/HeaderPanel/Right.gif"
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatY
    End Sub
    
    Private Sub __BuildControl__control204(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control205(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control207(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/HeaderPanel/MiddleTop.gif"
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatX
    End Sub
    
    Private Sub __BuildControl__control206(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control207(__ctrl.BackgroundImage)
    End Sub
    
    ''' <summary>
    ''' HeaderPanel corners are 3 by 3 px, the smallest of the round panel skins.
    ''' </summary>
    Private Sub __BuildControl__control208(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(3, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/HeaderPanel/TopLeftCorner.png"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(3, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control210(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/HeaderPanel/MiddleBottom.gif"
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatX
    End Sub
    
    Private Sub __BuildControl__control209(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control210(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control211(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(3, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/HeaderPanel/BottomRightCorner.png"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(3, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' HeaderPanel content color (218, 228, 235).
    ''' </summary>
    Private Sub __BuildControl__control212(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        __ctrl.BackColor = System.Drawing.Color.FromArgb(218, 228, 235)
    End Sub
    
    Private Sub __BuildControl__control214(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/HeaderPanel/Left.gif"
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatY
    End Sub
    
    Private Sub __BuildControl__control213(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control214(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control215(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(3, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/HeaderPanel/TopRightCorner.png"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(3, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control216(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(3, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/HeaderPanel/BottomLeftCorner.png"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(3, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Builder for the round panel with SkinID HeaderPanel. It sets Tahoma, black text and full
    ''' width, turns the default appearance off and hides the header. It then sets the border,
    ''' padding, four edges, four corners and content color.
    ''' </summary>
    Private Function __BuildControl__control201(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = CType(ctrl,DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel)
        ' Font.Names takes an array; the single entry sets Tahoma with no fallback font listed.
        __ctrl.Font.Names = New String() {"Tahoma"}
        __ctrl.ForeColor = System.Drawing.Color.Black
        __ctrl.Width = New System.Web.UI.WebControls.Unit(100, System.Web.UI.WebControls.UnitType.Percentage)
        __ctrl.EnableDefaultAppearance = false
        __ctrl.ShowHeader = false
        Me.__BuildControl__control202(__ctrl.Border)
        Me.__BuildControl__control203(__ctrl.ContentPaddings)
        Me.__BuildControl__control204(__ctrl.RightEdge)
        Me.__BuildControl__control206(__ctrl.TopEdge)
        Me.__BuildControl__control208(__ctrl.TopLeftCorner)
        Me.__BuildControl__control209(__ctrl.BottomEdge)
        Me.__BuildControl__control211(__ctrl.BottomRightCorner)
        Me.__BuildControl__control212(__ctrl.Content)
        Me.__BuildControl__control213(__ctrl.LeftEdge)
        Me.__BuildControl__control215(__ctrl.TopRightCorner)
        Me.__BuildControl__control216(__ctrl.BottomLeftCorner)
        Return __ctrl
    End Function
    
    Private Sub __BuildControl__control219(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatX
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/MainMenu/MiddleBottom.gif"
    End Sub
    
    Private Sub __BuildControl__control218(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control219(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control221(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.Repeat = DevExpress.Web.ASPxClasses.BackgroundImageRepeat.RepeatX
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/MainMenu/MiddleTop.gif"
    End Sub
    
    Private Sub __BuildControl__control220(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control221(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control222(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/MainMenu/TopLeftCorner.png"
    End Sub
    
    ''' <summary>
    ''' The MainMenu panel's left edge sets an image but no Repeat, as does the right edge in
    ''' __BuildControl__control229; the top and bottom edges repeat horizontally.
    ''' </summary>
    Private Sub __BuildControl__control224(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/MainMenu/Left.gif"
    End Sub
    
    Private Sub __BuildControl__control223(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control224(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control225(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/MainMenu/TopRightCorner.png"
    End Sub
    
    Private Sub __BuildControl__control226(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/MainMenu/BottomRightCorner.png"
    End Sub
    
    ''' <summary>
    ''' No content padding for the MainMenu panel, so content starts right at the frame.
    ''' </summary>
    Private Sub __BuildControl__control227(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.Padding = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control229(ByVal __ctrl As DevExpress.Web.ASPxClasses.BackgroundImage)
        __ctrl.ImageUrl = "~/App_Themes/Glass/RoundPanelInternal/MainMenu/Right.gif"
    End Sub
    
    Private Sub __BuildControl__control228(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelPart)
        Me.__BuildControl__control229(__ctrl.BackgroundImage)
    End Sub
    
    Private Sub __BuildControl__control230(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/MainMenu/BottomLeftCorner.png"
    End Sub
    
    Private Sub __BuildControl__control231(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
        __ctrl.BorderWidth = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Builder for the round panel with SkinID MainMenu. It has a fixed 230 px width, no header and
    ''' no default appearance. It uses 5 px corners, edge backgrounds, zero padding and a border
    ''' width of 0.
    ''' </summary>
    Private Function __BuildControl__control217(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = CType(ctrl,DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel)
        __ctrl.EnableDefaultAppearance = false
        __ctrl.ShowHeader = false
        __ctrl.Width = New System.Web.UI.WebControls.Unit(230, System.Web.UI.WebControls.UnitType.Pixel)
        Me.__BuildControl__control218(__ctrl.BottomEdge)
        Me.__BuildControl__control220(__ctrl.TopEdge)
        Me.__BuildControl__control222(__ctrl.TopLeftCorner)
        Me.__BuildControl__control223(__ctrl.LeftEdge)
        Me.__BuildControl__control225(__ctrl.TopRightCorner)
        Me.__BuildControl__control226(__ctrl.BottomRightCorner)
        Me.__BuildControl__control227(__ctrl.ContentPaddings)
        Me.__BuildControl__control228(__ctrl.RightEdge)
        Me.__BuildControl__control230(__ctrl.BottomLeftCorner)
        Me.__BuildControl__control231(__ctrl.Border)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' GrayPanel corners are 7 by 7 px. This skin sets corners, border, padding and color, but no
    ''' edge images.
    ''' </summary>
    Private Sub __BuildControl__control233(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/GrayPanel/TopLeftCorner.png"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control234(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/GrayPanel/TopRightCorner.png"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control235(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/GrayPanel/BottomRightCorner.png"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control236(ByVal __ctrl As DevExpress.Web.ASPxRoundPanel.PanelCornerPart)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/RoundPanelInternal/GrayPanel/BottomLeftCorner.png"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' GrayPanel border: 1 px solid (197, 216, 231).
    ''' </summary>
    Private Sub __BuildControl__control237(ByVal __ctrl As DevExpress.Web.ASPxClasses.BorderWrapper)
        __ctrl.BorderColor = System.Drawing.Color.FromArgb(197, 216, 231)
        __ctrl.BorderStyle = System.Web.UI.WebControls.BorderStyle.Solid
        __ctrl.BorderWidth = New System.Web.UI.WebControls.Unit(1, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Content padding of 16 px on every side.
    ''' </summary>
    Private Sub __BuildControl__control238(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.Padding = New System.Web.UI.WebControls.Unit(16, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Builder for the round panel with SkinID GrayPanel. It turns the default appearance off and
    ''' sets full width, background (248, 250, 253) and no header. It then sets the four corners,
    ''' border and padding.
    ''' </summary>
    Private Function __BuildControl__control232(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel = CType(ctrl,DevExpress.Web.ASPxRoundPanel.ASPxRoundPanel)
        __ctrl.EnableDefaultAppearance = false
        __ctrl.Width = New System.Web.UI.WebControls.Unit(100, System.Web.UI.WebControls.UnitType.Percentage)
        __ctrl.BackColor = System.Drawing.Color.FromArgb(248, 250, 253)
        __ctrl.ShowHeader = false
        Me.__BuildControl__control233(__ctrl.TopLeftCorner)
        Me.__BuildControl__control234(__ctrl.TopRightCorner)
        Me.__BuildControl__control235(__ctrl.BottomRightCorner)
        Me.__BuildControl__control236(__ctrl.BottomLeftCorner)
        Me.__BuildControl__control237(__ctrl.Border)
        Me.__BuildControl__control238(__ctrl.ContentPaddings)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Child node paddings for the first site map level entry: 7 px top, 5 px bottom, 22 px left.
    ''' </summary>
    Private Sub __BuildControl__control242(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingTop = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingBottom = New System.Web.UI.WebControls.Unit(5, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(22, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' First level settings: no bullet, plus the child paddings above.
    ''' </summary>
    Private Function __BuildControl__control241() As DevExpress.Web.ASPxSiteMapControl.LevelProperties
        Dim __ctrl As DevExpress.Web.ASPxSiteMapControl.LevelProperties = New DevExpress.Web.ASPxSiteMapControl.LevelProperties()
        __ctrl.BulletStyle = DevExpress.Web.ASPxSiteMapControl.NodeBulletStyle.NoBullet
        Me.__BuildControl__control242(__ctrl.ChildNodesPaddings)
        Return __ctrl
    End Function
    
    Private Sub __BuildControl__control244(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(19, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Second level settings: no bullet, 7 px between nodes, and 19 px left padding for its
    ''' children.
    ''' </summary>
    Private Function __BuildControl__control243() As DevExpress.Web.ASPxSiteMapControl.LevelProperties
        Dim __ctrl As DevExpress.Web.ASPxSiteMapControl.LevelProperties = New DevExpress.Web.ASPxSiteMapControl.LevelProperties()
        __ctrl.BulletStyle = DevExpress.Web.ASPxSiteMapControl.NodeBulletStyle.NoBullet
        __ctrl.NodeSpacing = New System.Web.UI.WebControls.Unit(7, System.Web.UI.WebControls.UnitType.Pixel)
        Me.__BuildControl__control244(__ctrl.ChildNodesPaddings)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Third level settings: 4 px between nodes, with bullet style and paddings left as created.
    ''' </summary>
    Private Function __BuildControl__control245() As DevExpress.Web.ASPxSiteMapControl.LevelProperties
        Dim __ctrl As DevExpress.Web.ASPxSiteMapControl.LevelProperties = New DevExpress.Web.ASPxSiteMapControl.LevelProperties()
        __ctrl.NodeSpacing = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Adds the three level settings in order; the Add order fixes each entry's index in the
    ''' collection, so the first call produces the first entry.
    ''' </summary>
    Private Sub __BuildControl__control240(ByVal __ctrl As DevExpress.Web.ASPxSiteMapControl.LevelPropertiesCollection)
        Dim __item As DevExpress.Web.ASPxSiteMapControl.LevelProperties = Me.__BuildControl__control241
        __ctrl.Add(__item)
        Dim __item2 As DevExpress.Web.ASPxSiteMapControl.LevelProperties = Me.__BuildControl__control243
        __ctrl.Add(__item2)
        Dim __item3 As DevExpress.Web.ASPxSiteMapControl.LevelProperties = Me.__BuildControl__control245
        __ctrl.Add(__item3)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxSiteMapControl key. It sets the CSS path and postfix, then clears
    ''' and refills the level collection.
    ''' </summary>
    Private Function __BuildControl__control239(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxSiteMapControl.ASPxSiteMapControl = CType(ctrl,DevExpress.Web.ASPxSiteMapControl.ASPxSiteMapControl)
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.CssPostfix = "Glass"
        ' Clear runs first, so the control ends with exactly the three levels built here rather
        ' than having them appended to levels it already had.
        __ctrl.LevelProperties.Clear
        Me.__BuildControl__control240(__ctrl.LevelProperties)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Removes the top border of the tab control's content area.
    ''' </summary>
    Private Sub __BuildControl__control248(ByVal __ctrl As DevExpress.Web.ASPxClasses.Border)
        __ctrl.BorderStyle = System.Web.UI.WebControls.BorderStyle.None
    End Sub
    
    Private Sub __BuildControl__control247(ByVal __ctrl As DevExpress.Web.ASPxTabControl.ContentStyle)
        Me.__BuildControl__control248(__ctrl.BorderTop)
    End Sub
    
    Private Sub __BuildControl__control249(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Centers the tabs and fixes them at 55 px wide.
    ''' </summary>
    Private Sub __BuildControl__control250(ByVal __ctrl As DevExpress.Web.ASPxTabControl.TabStyle)
        __ctrl.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center
        __ctrl.Width = New System.Web.UI.WebControls.Unit(55, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxTabControl key. It sets no tab spacing, the shared path and
    ''' postfix, then the content top border, left padding and tab style.
    ''' </summary>
    Private Function __BuildControl__control246(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxTabControl.ASPxTabControl = CType(ctrl,DevExpress.Web.ASPxTabControl.ASPxTabControl)
        __ctrl.CssPostfix = "Glass"
        __ctrl.TabSpacing = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        Me.__BuildControl__control247(__ctrl.ContentStyle)
        Me.__BuildControl__control249(__ctrl.Paddings)
        Me.__BuildControl__control250(__ctrl.TabStyle)
        Return __ctrl
    End Function
    
    Private Sub __BuildControl__control254(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control253(ByVal __ctrl As DevExpress.Web.ASPxEditors.ErrorFrameStyle)
        __ctrl.ImageSpacing = New System.Web.UI.WebControls.Unit(4, System.Web.UI.WebControls.UnitType.Pixel)
        Me.__BuildControl__control254(__ctrl.ErrorTextPaddings)
    End Sub
    
    Private Sub __BuildControl__control255(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Url = "~/App_Themes/Glass/Editors/edtError.png"
        __ctrl.Height = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(14, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control252(ByVal __ctrl As DevExpress.Web.ASPxEditors.ValidationSettings)
        Me.__BuildControl__control253(__ctrl.ErrorFrameStyle)
        Me.__BuildControl__control255(__ctrl.ErrorImage)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxTextBox key. It sets the CSS settings and its own validation
    ''' chain, __BuildControl__control252 to __BuildControl__control255, without an image folder.
    ''' </summary>
    Private Function __BuildControl__control251(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxEditors.ASPxTextBox = CType(ctrl,DevExpress.Web.ASPxEditors.ASPxTextBox)
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.CssPostfix = "Glass"
        Me.__BuildControl__control252(__ctrl.ValidationSettings)
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Back-to-top image for the title index: tiBackToTop.png at 16 by 16 px.
    ''' </summary>
    Private Sub __BuildControl__control257(ByVal __ctrl As DevExpress.Web.ASPxClasses.ImageProperties)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(16, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New System.Web.UI.WebControls.Unit(16, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Url = "~/App_Themes/Glass/Web/tiBackToTop.png"
    End Sub
    
    ''' <summary>
    ''' Column left padding of 0.
    ''' </summary>
    Private Sub __BuildControl__control259(ByVal __ctrl As DevExpress.Web.ASPxClasses.Paddings)
        __ctrl.PaddingLeft = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    Private Sub __BuildControl__control258(ByVal __ctrl As DevExpress.Web.ASPxTitleIndex.ColumnStyle)
        Me.__BuildControl__control259(__ctrl.Paddings)
    End Sub
    
    ''' <summary>
    ''' Creates a Column with default settings. __BuildControl__control262 does the same, and the
    ''' two are added as separate objects.
    ''' </summary>
    Private Function __BuildControl__control261() As DevExpress.Web.ASPxTitleIndex.Column
        Dim __ctrl As DevExpress.Web.ASPxTitleIndex.Column = New DevExpress.Web.ASPxTitleIndex.Column()
        Return __ctrl
    End Function
    
    Private Function __BuildControl__control262() As DevExpress.Web.ASPxTitleIndex.Column
        Dim __ctrl As DevExpress.Web.ASPxTitleIndex.Column = New DevExpress.Web.ASPxTitleIndex.Column()
        Return __ctrl
    End Function
    
    ''' <summary>
    ''' Adds two default Column objects. With the Clear before it, the Columns collection ends with
    ''' exactly two entries.
    ''' </summary>
    Private Sub __BuildControl__control260(ByVal __ctrl As DevExpress.Web.ASPxTitleIndex.ColumnCollection)
        Dim __item As DevExpress.Web.ASPxTitleIndex.Column = Me.__BuildControl__control261
        __ctrl.Add(__item)
        Dim __item2 As DevExpress.Web.ASPxTitleIndex.Column = Me.__BuildControl__control262
        __ctrl.Add(__item2)
    End Sub
    
    Private Sub __BuildControl__control263(ByVal __ctrl As DevExpress.Web.ASPxTitleIndex.FilterBox)
        ' The two &nbsp; entities put a fixed gap after "Filter:" when the caption is rendered as
        ' markup.
        __ctrl.Caption = "Filter:&nbsp;&nbsp;"
        __ctrl.HorizontalPosition = DevExpress.Web.ASPxTitleIndex.FilterBoxPosition.Left
    End Sub
    
    ''' <summary>
    ''' Aligns the index panel contents left.
    ''' </summary>
    Private Sub __BuildControl__control264(ByVal __ctrl As DevExpress.Web.ASPxTitleIndex.IndexPanelStyle)
        __ctrl.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
    End Sub
    
    ''' <summary>
    ''' Puts 2 px between items within a group.
    ''' </summary>
    Private Sub __BuildControl__control265(ByVal __ctrl As DevExpress.Web.ASPxTitleIndex.GroupContentStyle)
        __ctrl.ItemSpacing = New System.Web.UI.WebControls.Unit(2, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Gives the index panel separator a height of 0 px.
    ''' </summary>
    Private Sub __BuildControl__control266(ByVal __ctrl As DevExpress.Web.ASPxTitleIndex.IndexPanelSeparatorStyle)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    ''' <summary>
    ''' Builder for the plain ASPxTitleIndex key. It sets the back-to-top and filter box spacing,
    ''' the CSS and image paths, and the back-to-top text and image. It then sets the column style,
    ''' the column list, the filter box and three further styles.
    ''' </summary>
    Private Function __BuildControl__control256(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As DevExpress.Web.ASPxTitleIndex.ASPxTitleIndex = CType(ctrl,DevExpress.Web.ASPxTitleIndex.ASPxTitleIndex)
        __ctrl.BackToTopSpacing = New System.Web.UI.WebControls.Unit(2, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.CssFilePath = "~/App_Themes/Glass/{0}/styles.css"
        __ctrl.ImageFolder = "~/App_Themes/Glass/{0}/"
        ' Filter box spacing of 12 px, much larger than the 2 px back-to-top spacing.
        __ctrl.FilterBoxSpacing = New System.Web.UI.WebControls.Unit(12, System.Web.UI.WebControls.UnitType.Pixel)
        ' The back-to-top text is a fixed English literal, set on every control this skin reaches.
        __ctrl.BackToTopText = "Back to Top"
        __ctrl.CssPostfix = "Glass"
        Me.__BuildControl__control257(__ctrl.BackToTopImage)
        Me.__BuildControl__control258(__ctrl.ColumnStyle)
        ' Clear runs before __BuildControl__control260, so the collection is reset to the two
        ' columns built there. Otherwise it would grow each time the skin runs on a control that
        ' already has columns.
        __ctrl.Columns.Clear
        Me.__BuildControl__control260(__ctrl.Columns)
        Me.__BuildControl__control263(__ctrl.FilterBox)
        Me.__BuildControl__control264(__ctrl.IndexPanelStyle)
        Me.__BuildControl__control265(__ctrl.GroupContentStyle)
        Me.__BuildControl__control266(__ctrl.IndexPanelSeparatorStyle)
        Return __ctrl
    End Function
End Class
End Namespace
