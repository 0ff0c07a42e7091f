' Stand-in for the AjaxControlToolkit controls the pages use (the toolkit is not served here).
' Only the members the markup and code-behind use; each control renders plain HTML.
Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace AjaxControlToolkit

    ' Renders nothing: the pages need no client script from it.
    Public Class ToolkitScriptManager
        Inherits Control
    End Class

    ' Holds the TabPanels; each visible panel renders its header and content one after another.
    <ParseChildren(False)>
    Public Class TabContainer
        Inherits WebControl

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Div
            End Get
        End Property
    End Class

    ' The ContentTemplate is instantiated once, so its controls are fields of the page.
    <ParseChildren(True), PersistChildren(False)>
    Public Class TabPanel
        Inherits WebControl

        Public Property HeaderText As String

        <PersistenceMode(PersistenceMode.InnerProperty), TemplateInstance(TemplateInstance.Single), Browsable(False)>
        Public Property ContentTemplate As ITemplate

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Div
            End Get
        End Property

        Protected Overrides Sub OnInit(e As EventArgs)
            If ContentTemplate IsNot Nothing Then ContentTemplate.InstantiateIn(Me)
            MyBase.OnInit(e)
        End Sub

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            writer.RenderBeginTag(HtmlTextWriterTag.H3)
            writer.WriteEncodedText(HeaderText)
            writer.RenderEndTag()
            MyBase.RenderContents(writer)
        End Sub
    End Class

    ' Renders nothing: the target text box takes the date as typed.
    Public Class CalendarExtender
        Inherits Control

        Public Property TargetControlID As String
    End Class

    ' A plain choice of 1 to MaxRating; the chosen value comes back as CurrentRating.
    Public Class Rating
        Inherits WebControl
        Implements IPostBackDataHandler

        Public Property CurrentRating As Integer
            Get
                Return If(ViewState("CurrentRating"), 0)
            End Get
            Set(value As Integer)
                ViewState("CurrentRating") = value
            End Set
        End Property

        Public Property MaxRating As Integer
            Get
                Return If(ViewState("MaxRating"), 5)
            End Get
            Set(value As Integer)
                ViewState("MaxRating") = value
            End Set
        End Property

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Select
            End Get
        End Property

        Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
            MyBase.AddAttributesToRender(writer)
        End Sub

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            For i As Integer = 1 To MaxRating
                writer.AddAttribute(HtmlTextWriterAttribute.Value, i.ToString())
                If i = CurrentRating Then writer.AddAttribute(HtmlTextWriterAttribute.Selected, "selected")
                writer.RenderBeginTag(HtmlTextWriterTag.Option)
                writer.Write(i)
                writer.RenderEndTag()
            Next
        End Sub

        Public Function LoadPostData(postDataKey As String, postCollection As Specialized.NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            Dim chosen As Integer
            If Integer.TryParse(postCollection(postDataKey), chosen) Then CurrentRating = chosen
            Return False
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub
    End Class

End Namespace
