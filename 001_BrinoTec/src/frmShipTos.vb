''' <summary>
''' Ship-to addresses of a customer (Quotes > Ship To..., and New Ship To in a quotation): pick the
''' customer, then an address to edit it, or New to add one.
''' </summary>
Public Class frmShipTos
    Private _CurrentCustomer As BusinessLogicLayer.Customer
    Private _CustomerCollection As BusinessLogicLayer.CustomerCollection
    Private _ShipToCollection As BusinessLogicLayer.ShipToCollection

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The customer whose addresses are shown; the form opens on it when it is set.
    ''' </summary>
    Public Property CurrentCustomer() As BusinessLogicLayer.Customer
        Get
            Return _CurrentCustomer
        End Get
        Set(ByVal Value As BusinessLogicLayer.Customer)
            _CurrentCustomer = Value
        End Set
    End Property

    Private Sub frmShipTos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim da As New DataAccessLayer.SQLDataAccessLayer(DBConnectionMode)
        _CustomerCollection = da.GetCustomers("")
        Dim i As Integer
        For i = 0 To _CustomerCollection.Count - 1
            cmbCustomer.Items.Add(_CustomerCollection(i).CustName)
            If _CurrentCustomer IsNot Nothing AndAlso _CustomerCollection(i).CustomerID = _CurrentCustomer.CustomerID Then
                cmbCustomer.SelectedIndex = i
            End If
        Next
    End Sub

    Private Sub cmbCustomer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustomer.SelectedIndexChanged
        _CurrentCustomer = _CustomerCollection(cmbCustomer.SelectedIndex)
        GenerateShipToList(0)
        btnNew_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Lists the current customer's addresses and selects the one with mShipToID.
    ''' </summary>
    Private Sub GenerateShipToList(ByVal mShipToID As Integer)
        Dim da As New DataAccessLayer.SQLDataAccessLayer(DBConnectionMode)
        _ShipToCollection = da.GetShipTo(" WHERE (CustomerID=" & _CurrentCustomer.CustomerID & ")")
        lstShipTos.Items.Clear()
        Dim i As Integer
        For i = 0 To _ShipToCollection.Count - 1
            lstShipTos.Items.Add(_ShipToCollection(i).ShipName)
            If _ShipToCollection(i).ShipToID = mShipToID Then lstShipTos.SelectedIndex = i
        Next
    End Sub

    Private Sub lstShipTos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstShipTos.SelectedIndexChanged
        If lstShipTos.SelectedIndex < 0 Then Exit Sub
        Dim mShipTo As BusinessLogicLayer.ShipTo = _ShipToCollection(lstShipTos.SelectedIndex)
        txtName.Text = mShipTo.ShipName
        txtContact.Text = mShipTo.ShipContactName
        txtAddress.Text = mShipTo.ShipAddress
        txtCity.Text = mShipTo.ShipCity
        txtState.Text = mShipTo.ShipState
        txtZipCode.Text = mShipTo.ShipZipCode
        txtCountry.Text = mShipTo.ShipCountry
        txtPhone.Text = mShipTo.ShipPhone
        txtFax.Text = mShipTo.ShipFax
    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click
        lstShipTos.SelectedIndex = -1
        For Each mTextBox As TextBox In New TextBox() {txtName, txtContact, txtAddress, txtCity, txtState, txtZipCode, txtCountry, txtPhone, txtFax}
            mTextBox.Text = ""
        Next
    End Sub

    ''' <summary>
    ''' Updates the selected address, or adds a new one for the current customer when none is
    ''' selected. Without a customer nothing is saved.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If _CurrentCustomer Is Nothing Then Exit Sub
        Dim da As New DataAccessLayer.SQLDataAccessLayer(DBConnectionMode)
        Dim mShipToID As Integer = 0
        If lstShipTos.SelectedIndex >= 0 Then mShipToID = _ShipToCollection(lstShipTos.SelectedIndex).ShipToID
        Dim mShipTo As New BusinessLogicLayer.ShipTo(mShipToID, _CurrentCustomer.CustomerID, txtName.Text, txtContact.Text, txtCountry.Text, txtAddress.Text, txtCity.Text, txtState.Text, txtZipCode.Text, txtPhone.Text, txtFax.Text)
        If mShipToID > 0 Then
            da.UpdateShipTo(mShipTo)
        Else
            mShipToID = da.CreateNewShipTo(mShipTo)
        End If
        GenerateShipToList(mShipToID)
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub
End Class
