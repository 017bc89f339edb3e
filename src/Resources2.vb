''' <summary>
''' Gives typed access to bitmaps and an icon stored in the assembly's resources. Each getter asks
''' one lazily created ResourceManager for an object by key, using the culture set through
''' SetCulture, and casts the result to the expected type.
''' </summary>
<Global.System.Diagnostics.DebuggerNonUserCode(),
 Global.System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")>
Friend NotInheritable Class Resources2

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
    End Sub

    ''' <summary>
    ''' Created on first use and reused by every getter afterwards; the base name given here and
    ''' this class's assembly stay fixed for its lifetime.
    ''' </summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            resourceMan = New Global.System.Resources.ResourceManager(cx.drh(1771169921), GetType(Resources2).Assembly)
        End If
        Return resourceMan
    End Function

    Friend Shared Function GetCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    ''' <summary>
    ''' Leaving the culture as Nothing makes ResourceManager look up objects with the current UI
    ''' culture.
    ''' </summary>
    Friend Shared Sub SetCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub

    Friend Shared Function GetPrimaryBitmap() As Global.System.Drawing.Bitmap
        ' GetObject returns Nothing for a missing key, and CType passes that through as Nothing;
        ' an object of another type makes CType throw InvalidCastException.
        Dim obj As Object = GetResourceManager().GetObject(cx.drh(1771169946), resourceCulture)
        Return CType(obj, Global.System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetSecondaryBitmap() As Global.System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(cx.drh(1771170027), resourceCulture)
        Return CType(obj, Global.System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetTertiaryBitmap() As Global.System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(cx.drh(1771169994), resourceCulture)
        Return CType(obj, Global.System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetIconResource() As Global.System.Drawing.Icon
        Dim obj As Object = GetResourceManager().GetObject(cx.drh(1771170012), resourceCulture)
        ' Same lookup as the bitmap getters but cast to Icon, so the stored resource must be an
        ' Icon.
        Return CType(obj, Global.System.Drawing.Icon)
    End Function

    Friend Shared Function GetLeftBitmap() As Global.System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(cx.drh(1771169835), resourceCulture)
        Return CType(obj, Global.System.Drawing.Bitmap)
    End Function

    Friend Shared Function GetMiddleBitmap() As Global.System.Drawing.Bitmap
        Dim obj As Object = GetResourceManager().GetObject(cx.drh(1771169794), resourceCulture)
        Return CType(obj, Global.System.Drawing.Bitmap)
    End Function

End Class
