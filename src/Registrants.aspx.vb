' Runs a registrant search page. On a fresh visit it fills the status lists with their defaults
' and, when `rid=1` is in the request, restores and reruns the search saved in
' `SessionVars.LastAdvancedSearch`. `Search` turns the form fields into an `AdvancedSearchItem`,
' binds `RadGrid1` through `BindGrid` and saves the item to the session, which grid commands later
' reuse. The two name boxes load on demand from the name table in
' `SessionVars.CurrentActiveUsersNames`, 20 rows per request. Failures are shown in `lblMessage`
' and emailed, while a `ThreadAbortException` is ignored.
Imports Polst.Model
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI
Imports Polst.BusinessLogic.Pages
Imports Polst.BusinessLogic
Imports Polst.Model.Participant

Partial Class Apps_Forms_Registrants
    Inherits VBBasePage
    Implements System.Web.SessionState.IRequiresSessionState


    ''' <summary>
    ''' Gives the page's `Context.Profile` and `Context.ApplicationInstance` as typed properties.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return Me.Context.Profile
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' Kept in ViewState, so it survives postbacks of this page only; the name box handlers set it.
    ''' </summary>
    Private Property CurrentLastName() As String
        Get
            Return ViewState("CurrentLName")
        End Get
        Set(ByVal value As String)
            ViewState("CurrentLName") = value
        End Set
    End Property


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If Not Page.IsPostBack Then
                ' Clearing the cached name table on each fresh visit stops the name lookups from
                ' reusing a table left from an earlier visit.
                SessionVars.CurrentActiveUsersNames = Nothing

                LoadLists()
                ' `rid=1` is the `NavigateBackURL` that `Search` saves, so coming back through it
                ' reopens the last search. A value that is not a number makes `Integer.Parse`
                ' throw, which the catch below shows as an error.
                If Request.Params("rid") IsNot Nothing AndAlso Integer.Parse(Request.Params("rid")) = 1 Then
                    Dim objSearch As AdvancedSearchItem = SessionVars.LastAdvancedSearch
                    If Not IsNothing(objSearch) Then
                        LoadLastSearch(objSearch)
                    End If
                End If
            Else
                ' A postback raised with target "registrant" and argument "refresh" reruns
                ' `Search` from the current field values. Other postbacks leave the grid to their
                ' own control events.
                If Request.Form("__EVENTTARGET") = "registrant" AndAlso Request.Form("__EVENTARGUMENT") = "refresh" Then
                    Search()
                End If
            End If
        Catch ex As System.Threading.ThreadAbortException

        Catch ex As Exception
            ' Any other failure is shown on the page and emailed. A `ThreadAbortException`, raised
            ' when a request is ended early, is caught above and ignored.
            lblMessage.Visible = True
            lblMessage.Text = "Error: " & ex.Message
            Dim objError As New ErrorHandler
            objError.SendErrorEmail(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the field mapping in `Search` in reverse, so that a restored page looks as it did
    ''' when the search ran.
    ''' </summary>
    Private Sub LoadLastSearch(ByVal objSearch As AdvancedSearchItem)
        'Basic
        rblParticipantStatus.SelectedValue = objSearch.ParticipantStatus
        rblFormStatus.SelectedValue = objSearch.FormStatus
        rcbLastName.Text = objSearch.LastName
        rcbFirstName.Text = objSearch.FirstName
        txtMiddleName.Text = objSearch.MiddleName
        txtRegistryID.Text = objSearch.RegistryID
        txtBirthMonth.Text = objSearch.BirthMonth
        txtBirthDay.Text = objSearch.BirthDay
        txtBirthYear.Text = objSearch.BirthYear
        txtAge.Text = objSearch.ApproxAge
        txtSSN.Text = objSearch.SSN
        rblGender.SelectedValue = objSearch.GenderID
        txtAddress.Text = objSearch.Address
        txtCity.Text = objSearch.City
        txtState.Text = objSearch.State
        txtCounty.Text = objSearch.County
        txtZip.Text = objSearch.Zip


        ' Text and `CommandArgument` are set together so the next click on the toggle hides the
        ' row, as `btnlAdvancedOptions_Click` expects.
        If objSearch.ShowAdvancedOptions Then
            btnlAdvancedOptions.Text = "Hide Advanced Options"
            btnlAdvancedOptions.CommandArgument = "hide"
            trwAdvancedOptions.Visible = True

            'Advanced Options
            ' Date.MinValue is the value a date keeps when Search never set it. Skipping it leaves
            ' the picker empty instead of showing year 1.
            If Not IsNothing(objSearch.CreatedDate) AndAlso objSearch.CreatedDate <> Date.MinValue Then rdpCreatedDate.SelectedDate = objSearch.CreatedDate
            If Not IsNothing(objSearch.SigningPhysDate) AndAlso objSearch.SigningPhysDate <> Date.MinValue Then rdpSigning_Phys_Date.SelectedDate = objSearch.SigningPhysDate
            txtSigningMD.Text = objSearch.SigningPhysName
        Else
            trwAdvancedOptions.Visible = False
        End If

        'Do the grid
        pnlGrid.Visible = True
        ' Binds from the saved item directly and does not save it again, so the session keeps the
        ' same search.
        BindGrid(objSearch)
    End Sub

    ''' <summary>
    ''' Binds both status lists, selects the `Complete` and `Active` items when the lists contain
    ''' them, then adds the extra form status choice.
    ''' </summary>
    Private Sub LoadLists()
        Dim objFormProvider As New PolstFormProvider()
        rblFormStatus.DataSource = objFormProvider.GetRegistryFormStatusList()
        rblFormStatus.DataTextField = "RFormStatus"
        rblFormStatus.DataValueField = "RFormStatusID"
        rblFormStatus.DataBind()

        Dim objPProvider As New ParticipantProvider()
        rblParticipantStatus.DataSource = objPProvider.GetParticipantStatusList()
        rblParticipantStatus.DataTextField = "PStatus"
        rblParticipantStatus.DataValueField = "PStatusID"
        rblParticipantStatus.DataBind()

        Dim liRFormStatus As ListItem = rblFormStatus.Items.FindByValue(Polst.Model.POLSTForm.Registry_Form_Status.Complete)
        If Not IsNothing(liRFormStatus) Then
            liRFormStatus.Selected = True
        End If

        Dim liPStatus As ListItem = rblParticipantStatus.Items.FindByValue(Polst.Model.Participant.ParticipantStatus.Active)
        If Not IsNothing(liPStatus) Then
            liPStatus.Selected = True
        End If

        ' Added after `DataBind` so the binding does not drop it. Its empty value is what `Search`
        ' reads as "leave `FormStatus` unset".
        rblFormStatus.Items.Add(New ListItem("No Forms", ""))
    End Sub

    Protected Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ResetSearchFields()
    End Sub

    ''' <summary>
    ''' Restores the same defaults that `LoadLists` picks and empties every other field. It leaves
    ''' the saved session search alone, so returning through `rid=1` still brings back the previous
    ''' search.
    ''' </summary>
    Private Sub ResetSearchFields()
        ' Clearing the selection first leaves the default item as the only one selected.
        rblFormStatus.SelectedIndex = -1
        Dim liRFormStatus As ListItem = rblFormStatus.Items.FindByValue(Polst.Model.POLSTForm.Registry_Form_Status.Complete)
        If Not IsNothing(liRFormStatus) Then
            liRFormStatus.Selected = True
        End If
        rblParticipantStatus.SelectedIndex = -1
        Dim liPStatus As ListItem = rblParticipantStatus.Items.FindByValue(Polst.Model.Participant.ParticipantStatus.Active)
        If Not IsNothing(liPStatus) Then
            liPStatus.Selected = True
        End If
        rcbLastName.Text = String.Empty
        rcbFirstName.Text = String.Empty
        txtMiddleName.Text = String.Empty
        txtRegistryID.Text = String.Empty
        txtBirthDay.Text = String.Empty
        txtBirthMonth.Text = String.Empty
        txtBirthYear.Text = String.Empty
        txtAge.Text = String.Empty
        txtSSN.Text = String.Empty
        rblGender.SelectedIndex = -1
        ' Relies on `rblGender` holding an item with an empty value. Without one, `FindByValue`
        ' returns `Nothing` and this line throws.
        rblGender.Items.FindByValue(String.Empty).Selected = True
        txtAddress.Text = String.Empty
        txtCity.Text = String.Empty
        txtCounty.Text = String.Empty
        txtState.Text = String.Empty
        txtZip.Text = String.Empty

        'Reset the advanced options
        Dim nulDate As DateTime?
        ' An unassigned `DateTime?` is `Nothing`, so both pickers are left empty.
        rdpCreatedDate.SelectedDate = nulDate
        rdpSigning_Phys_Date.SelectedDate = nulDate
        txtSigningMD.Text = String.Empty

        'Grid
        pnlGrid.Visible = False
    End Sub

    Protected Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' The search runs only when every validator on the page passes.
        If Page.IsValid Then Search()
    End Sub

    ''' <summary>
    ''' Trims the name, address, city and county fields but passes the birth parts, SSN, state and
    ''' zip as typed. An empty participant status makes `CInt` throw, which is reported through the
    ''' catch below.
    ''' </summary>
    Private Sub Search()
        Try
            Dim objSearch As AdvancedSearchItem = New AdvancedSearchItem()

            'Basic
            objSearch.ParticipantStatus = CInt(rblParticipantStatus.SelectedValue)
            ' The "No Forms" item has an empty value, so choosing it leaves `FormStatus` at its
            ' default.
            If rblFormStatus.SelectedValue <> String.Empty Then
                objSearch.FormStatus = CInt(rblFormStatus.SelectedValue)
            End If
            objSearch.LastName = rcbLastName.Text.Trim()
            objSearch.FirstName = rcbFirstName.Text.Trim()
            objSearch.MiddleName = txtMiddleName.Text.Trim()
            objSearch.RegistryID = txtRegistryID.Text.Trim()
            objSearch.BirthMonth = txtBirthMonth.Text
            objSearch.BirthDay = txtBirthDay.Text
            objSearch.BirthYear = txtBirthYear.Text
            objSearch.ApproxAge = txtAge.Text
            objSearch.SSN = txtSSN.Text
            objSearch.GenderID = rblGender.SelectedValue
            objSearch.Address = txtAddress.Text.Trim()
            objSearch.City = txtCity.Text.Trim()
            objSearch.State = txtState.Text
            objSearch.County = txtCounty.Text.Trim()
            objSearch.Zip = txtZip.Text
            objSearch.ShowAdvancedOptions = trwAdvancedOptions.Visible
            objSearch.BackButtonText = "Back to Registrants"
            ' This URL is what brings `Page_Load` back into `LoadLastSearch`.
            objSearch.NavigateBackURL = "~/Apps/Registrants.aspx?rid=1"

            'Advanced Options
            If trwAdvancedOptions.Visible Then
                If Not IsNothing(rdpCreatedDate.SelectedDate) Then objSearch.CreatedDate = CDate(rdpCreatedDate.SelectedDate)
                If Not IsNothing(rdpSigning_Phys_Date.SelectedDate) Then objSearch.SigningPhysDate = CDate(rdpSigning_Phys_Date.SelectedDate)
                objSearch.SigningPhysName = txtSigningMD.Text
            End If

            pnlGrid.Visible = True
            BindGrid(objSearch)
            ' The search is saved only after binding succeeds, so a failing search does not
            ' replace the previous one.
            SessionVars.LastAdvancedSearch = objSearch
        Catch ex As System.Threading.ThreadAbortException

        Catch ex As Exception
            lblMessage.Visible = True
            lblMessage.Text = "Error: " & ex.Message
            Dim objError As New ErrorHandler
            objError.SendErrorEmail(ex)
        End Try
    End Sub

    Private Sub BindGrid(ByVal objSearch As AdvancedSearchItem)
        Dim objPProvider As New ParticipantProvider()

        ' The provider result is bound through its `DefaultView`.
        RadGrid1.DataSource = objPProvider.AdvancedSearchParticipants(objSearch).DefaultView
        RadGrid1.DataBind()
    End Sub

    Protected Sub RadGrid1_ItemCommand(ByVal source As Object, ByVal e As GridCommandEventArgs) Handles RadGrid1.ItemCommand
        ' Grid commands rebind from the last search that completed, not from the current field
        ' values. Edits made since then therefore do not apply until Search is clicked.
        BindGrid(SessionVars.LastAdvancedSearch)
    End Sub

    ''' <summary>
    ''' Load-on-demand handler. `e.NumberOfItems` is how many items the box already holds, so each
    ''' request returns the next 20 matching rows.
    ''' </summary>
    Protected Sub rcbLastName_ItemsRequested(ByVal o As Object, ByVal e As Telerik.Web.UI.RadComboBoxItemsRequestedEventArgs) Handles rcbLastName.ItemsRequested
        Try
            Dim activeusers As DataView = SessionVars.CurrentActiveUsersNames.DefaultView
            rcbLastName.Items.Clear()
            ' Doubling single quotes keeps a typed apostrophe from ending the string in the
            ' `RowFilter` expression.
            Dim strLookup As String = e.Text.Replace("'", "''")
            Dim addedNames As New List(Of String)()

            Try
                CurrentLastName = e.Text
                ' The trailing `*` makes this a prefix match. For example, "mac" matches
                ' "MacDonald".
                activeusers.RowFilter = String.Format("lastname LIKE '{0}*'", strLookup)
                Dim recordCount As Integer = activeusers.Count
                Dim startIndex As Integer = e.NumberOfItems
                Dim itemsOffset As Integer = startIndex + 20

                ' The end is clamped to the row count. For example, with 45 matches, a request at
                ' 40 gives an end of 60, which is cut to 45, so rows 40 to 44 are added.
                If itemsOffset > recordCount Then
                    itemsOffset = recordCount
                End If

                For i As Integer = startIndex To itemsOffset - 1 Step 1
                    Dim ci As New RadComboBoxItem(activeusers(i)("lastname").ToString())
                    ' Duplicates are dropped case-insensitively, but only within this request. A
                    ' name that appears in two batches can be listed twice, and `recordCount`
                    ' still counts every row.
                    If addedNames.IndexOf(activeusers(i)("lastname").ToString().ToLower()) = -1 Then
                        rcbLastName.Items.Add(ci)
                        addedNames.Add(activeusers(i)("lastname").ToString().ToLower())
                    End If
                Next

                If recordCount > 0 Then
                    ' With 45 matches and 20 items already shown, this reads "Items 1-40 out of
                    ' 45".
                    e.Message = String.Format("Items <b>1</b>-<b>{0}</b> out of <b>{1}</b>", itemsOffset, recordCount)
                Else
                    e.Message = "No matches"
                End If
            Catch ex As Exception
                ' A filter expression that cannot be evaluated ends in "No matches" instead of a
                ' page error.
                e.Message = "No matches"
            End Try
        Catch ex As System.Threading.ThreadAbortException

        Catch ex As Exception
            lblMessage.Visible = True
            lblMessage.Text = "Error: " & ex.Message
            Dim objError As New ErrorHandler
            objError.SendErrorEmail(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the last name handler, but when a last name is typed, the rows are narrowed to
    ''' that exact last name before matching the first name prefix.
    ''' </summary>
    Protected Sub rcbFirstName_ItemsRequested(ByVal o As Object, ByVal e As Telerik.Web.UI.RadComboBoxItemsRequestedEventArgs) Handles rcbFirstName.ItemsRequested
        Try
            Dim activeusers As DataView = SessionVars.CurrentActiveUsersNames.DefaultView
            rcbFirstName.Items.Clear()
            Dim strLookup As String = e.Text.Replace("'", "''")
            Dim addedNames As New List(Of String)()

            Try
                If rcbLastName.Text.Trim.Length > 0 Then
                    ' For example, last name "O'Neil" and typed "Jo" give `lastname = 'O''Neil'
                    ' AND firstname LIKE 'Jo*'`.
                    activeusers.RowFilter = String.Format("lastname = '{0}' AND firstname LIKE '{1}*'", rcbLastName.Text.Replace("'", "''"), strLookup)
                Else
                    activeusers.RowFilter = String.Format("firstname LIKE '{0}*'", strLookup)
                End If


                Dim recordCount As Integer = activeusers.Count
                Dim startIndex As Integer = e.NumberOfItems
                Dim itemsOffset As Integer = startIndex + 20

                If itemsOffset > recordCount Then
                    itemsOffset = recordCount
                End If

                For i As Integer = startIndex To itemsOffset - 1 Step 1
                    Dim ci As New RadComboBoxItem(activeusers(i)("firstname").ToString())
                    If addedNames.IndexOf(activeusers(i)("firstname").ToString().ToLower()) = -1 Then
                        rcbFirstName.Items.Add(ci)
                        addedNames.Add(activeusers(i)("firstname").ToString().ToLower())
                    End If
                Next

                If recordCount > 0 Then
                    e.Message = String.Format("Items <b>1</b>-<b>{0}</b> out of <b>{1}</b>", itemsOffset, recordCount)
                Else
                    e.Message = "No matches for last name"
                End If
            Catch ex As Exception
                e.Message = "No matches for last name"
            End Try
        Catch ex As System.Threading.ThreadAbortException

        Catch ex As Exception
            lblMessage.Visible = True
            lblMessage.Text = "Error: " & ex.Message
            Dim objError As New ErrorHandler
            objError.SendErrorEmail(ex)
        End Try

    End Sub

    Protected Sub rcbLastName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rcbLastName.TextChanged
        ' Stored trimmed and lower-cased, unlike the raw `e.Text` that the last name handler
        ' stores.
        CurrentLastName = rcbLastName.Text.Trim.ToLower()
    End Sub

    Protected Sub btnlAdvancedOptions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnlAdvancedOptions.Click
        Dim lb As LinkButton = CType(sender, LinkButton)
        Dim nulDate As DateTime?
        ' `CommandArgument` carries the toggle state: "show" opens the row and "hide" closes it.
        ' `LoadLastSearch` sets the same pair.
        If lb.CommandArgument = "show" Then
            trwAdvancedOptions.Visible = True
            lb.CommandArgument = "hide"
            lb.Text = "Hide Advanced Options"

            'Reset the advanced options
            ' Opening the row clears the advanced fields so values from an earlier opening are not
            ' searched again.
            rdpCreatedDate.SelectedDate = nulDate
            rdpSigning_Phys_Date.SelectedDate = nulDate
            txtSigningMD.Text = String.Empty
        Else
            trwAdvancedOptions.Visible = False
            lb.CommandArgument = "show"
            lb.Text = "Show Advanced Options"
        End If
    End Sub

    ''' <summary>
    ''' The link's `CommandArgument` holds the participant ID. A value that is not a number makes
    ''' `Integer.Parse` throw, which is reported through the catch below.
    ''' </summary>
    Protected Sub btnlView_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim lnkView As LinkButton = CType(sender, LinkButton)
            Dim objPProvider As New ParticipantProvider
            Dim objCurrentPart As Participant = objPProvider.GetParticipant(Integer.Parse(lnkView.CommandArgument))

            ' If this redirect ends the request with a `ThreadAbortException`, the catch below
            ' ignores it, so leaving the page is not reported as an error.
            RedirectToPolstFormView(objCurrentPart, -1)
        Catch ex As System.Threading.ThreadAbortException

        Catch ex As Exception
            lblMessage.Visible = True
            lblMessage.Text = "Error: " & ex.Message
            Dim objError As New ErrorHandler
            objError.SendErrorEmail(ex)
        End Try
    End Sub


End Class
