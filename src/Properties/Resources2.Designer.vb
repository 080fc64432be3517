Option Strict On
Option Explicit On

Namespace Properties

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources2

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(Localization.StringTable.Lookup(0), GetType(Resources2).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Returns the culture used for all resource lookups of this class.
        '''</summary>
        Friend Function GetCulture() As Global.System.Globalization.CultureInfo
            Return resourceCulture
        End Function

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        Friend Sub SetCulture(ByVal value As Object)
            resourceCulture = DirectCast(value, Global.System.Globalization.CultureInfo)
        End Sub

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Function GetText1() As String
            Return ResourceManager.GetString(Localization.StringTable.Lookup(40), resourceCulture)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage56() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(56), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage70() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(70), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Function GetText2() As String
            Return ResourceManager.GetString(Localization.StringTable.Lookup(88), resourceCulture)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage114() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(114), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage136() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(136), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage166() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(166), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage194() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(194), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage222() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(222), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage266() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(266), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage308() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(308), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage330() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(330), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage358() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(358), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage388() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(388), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage414() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(414), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage442() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(442), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage466() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(466), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage500() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(500), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage536() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(536), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage564() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(564), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage588() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(588), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage612() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(612), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage634() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(634), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage656() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(656), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage684() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(684), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage708() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(708), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage740() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(740), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage772() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(772), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage800() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(800), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage824() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(824), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage848() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(848), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage878() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(878), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage914() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(914), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage950() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(950), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage980() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(980), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1004() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1004), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1032() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1032), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1064() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1064), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1096() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1096), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1124() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1124), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1152() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1152), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1188() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1188), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1220() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1220), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1252() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1252), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1280() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1280), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1316() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1316), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1352() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1352), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1388() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1388), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1424() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1424), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1464() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1464), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1480() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1480), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1508() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1508), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1536() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1536), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1564() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1564), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1598() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1598), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1632() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1632), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1666() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1666), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1706() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1706), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1750() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1750), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1772() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1772), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1800() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1800), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1830() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1830), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1854() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1854), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1876() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1876), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1908() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1908), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1942() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1942), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1966() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1966), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage1988() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(1988), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2026() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2026), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2064() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2064), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2098() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2098), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2126() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2126), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2162() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2162), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2198() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2198), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2216() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2216), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2250() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2250), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2278() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2278), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2314() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2314), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2342() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2342), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2364() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2364), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2386() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2386), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2412() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2412), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2432() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2432), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2452() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2452), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2480() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2480), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2506() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2506), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2530() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2530), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2564() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2564), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2592() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2592), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2618() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2618), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2648() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2648), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2686() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2686), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2728() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2728), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2776() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2776), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2818() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2818), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2848() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2848), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2882() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2882), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2910() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2910), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2942() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2942), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage2986() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(2986), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3022() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3022), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3046() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3046), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3084() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3084), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3116() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3116), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3152() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3152), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3194() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3194), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3218() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3218), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3242() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3242), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3268() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3268), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3298() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3298), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3322() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3322), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3354() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3354), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3392() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3392), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3428() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3428), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3464() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3464), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3488() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3488), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3524() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3524), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3560() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3560), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend Function GetText3() As String
            Return ResourceManager.GetString(Localization.StringTable.Lookup(3592), resourceCulture)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3606() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3606), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3626() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3626), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3646() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3646), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3666() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3666), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3686() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3686), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3706() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3706), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3718() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3718), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3736() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3736), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3762() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3762), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3794() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3794), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3846() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3846), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3884() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3884), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3912() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3912), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3940() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3940), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage3984() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(3984), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4034() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4034), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4052() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4052), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4064() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4064), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4082() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4082), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4100() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4100), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4118() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4118), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4140() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4140), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4150() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4150), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4172() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4172), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4188() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4188), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4202() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4202), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4216() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4216), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4236() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4236), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4254() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4254), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4278() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4278), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4296() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4296), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4314() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4314), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4338() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4338), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4352() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4352), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4372() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4372), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4386() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4386), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4404() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4404), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4422() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4422), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4446() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4446), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4460() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4460), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4480() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4480), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4498() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4498), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4522() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4522), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4538() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4538), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4550() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4550), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4562() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4562), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4580() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4580), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4592() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4592), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4612() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4612), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4638() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4638), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4658() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4658), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 百思物流计费助理() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4684), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4704() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4704), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Function GetImage4730() As System.Drawing.Bitmap
            Dim obj As Object = ResourceManager.GetObject(Localization.StringTable.Lookup(4730), resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Function
    End Module
End Namespace
