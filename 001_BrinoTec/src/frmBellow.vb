' Holds the state fields of a Windows Forms form, as one part of a partial class: a current
' Bellow, a quote ID, a product properties string, three Boolean flags, two MyImageContainer
' arrays, four DataTables and a document type.
Partial Public Class frmBellow
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

#Region " Global Declarations "

    Private _CurrentBellow As Bellow

    Private _CurrentQuoteID As Integer

    Private _ProductProperties As String

    Private _ProgramRunning As Boolean

    Private mFadeIn As Boolean

    Private mFadeOut As Boolean

    Private ImageContainer_Preview() As MyImageContainer
    Private ImageContainer_Misc() As MyImageContainer

    Private XML_BellowInfo As DataTable
    Private XML_FlangeInfo As DataTable
    Private XML_LugInfo As DataTable
    Private XML_PipeGuides As DataTable

    Private CurrentDocumentType As Globals.DocumentType

#End Region

End Class
