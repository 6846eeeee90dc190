' Stand-in for Telerik.Web.UI.RadButton (commercial, not to be had here), as a plain submit
' button (<input type="submit">) that posts the form back and raises Click. OnClientClicked
' names a client function of the product's own script, which is not here: it is kept but not
' rendered.

Namespace Telerik.Web.UI

    Public Class RadButton
        Inherits Button

        Public Property Skin As String
        Public Property OnClientClicked As String

    End Class

End Namespace
