' Stands in for Telerik.Web.UI, which no package registry serves here: only the members that src/ calls,
' built on the System.Web controls that do that work. Postbacks stay full postbacks, and there is no
' client-side script library.
Imports System.Collections.ObjectModel
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Telerik.Web.UI

    ' A Control renders its render method delegate in place of its children.
    Public Class RadCodeBlock
        Inherits Control
    End Class

    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    Public Class AjaxUpdatedControl
        Public Property ControlID As String
    End Class

    Public Class AjaxSetting
        Public Property AjaxControlID As String
        Public ReadOnly Property UpdatedControls As New Collection(Of AjaxUpdatedControl)
    End Class

    Public Class AjaxSettingsCollection
        Inherits Collection(Of AjaxSetting)
    End Class

    ' Takes its attributes through the IAttributeAccessor of WebControl.
    Public Class RadAjaxManager
        Inherits WebControl
        Public ReadOnly Property AjaxSettings As New AjaxSettingsCollection
    End Class

    Public Class RadAjaxPanel
        Inherits Panel
    End Class

    Public Class RadButton
        Inherits Button
        Public Property Skin As String
    End Class

End Namespace
