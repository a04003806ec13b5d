''' <summary>
''' Dialog that collects a month, year, plan type and name tag for a new shift plan, builds the
''' plan's full name, and suggests a preceding plan and a plan to copy data from. On load,
''' arrangeForm fills the month, year and preceding-plan lists, and the latest plan in myShiftPlans
''' picks the suggested type and validity. Each month or year change runs dataChanged, refills the
''' copy list for that month, and reselects the preceding and copy plans; the formReady flag keeps
''' these handlers quiet until loading ends. The caller reads the public properties after the form
''' closes, and create is True only when btnCreate accepted the input.
''' </summary>
Public Class frmNewShiftplan

    Public Property shiftplanFullName As String = ""
    Public Property validity As Date
    Public Property shiftplanType As clsShiftPlan.shiftPlanTypeEnum
    Public Property create As Boolean = False
    Public Property precedingShiftplan As clsShiftPlan = Nothing
    Public Property dataShiftplan As clsShiftPlan = Nothing
    Private precedingshiftplans As List(Of clsShiftPlan)
    ''' <summary>
    ''' Parallel to cmbCopyShiftPlans in the same way, and rebuilt by fillDataShiftplans for each
    ''' chosen validity.
    ''' </summary>
    Private datashiftplans As List(Of clsShiftPlan)

    ''' <summary>
    ''' First year shown in cbYear; a year index converts to a year by adding this value.
    ''' </summary>
    Private startYear As Integer = -1
    Private formReady As Boolean = False

    Private Sub planTypeClick(sender As Object, e As System.EventArgs) Handles radType_Release.CheckedChanged, radType_Final.CheckedChanged
        Dim planTypeStr As String
        Dim rad As RadioButton = CType(sender, RadioButton)
        ' Mid is 1-based, so character 9 onward strips the 8-character prefix, for example
        ' "Release" from radType_Release.
        planTypeStr = Mid(rad.Name, 9)
        tbNameTag.Text = planTypeStr
        dataChanged()
    End Sub
    Private Sub GUIuserValidityChanges(sender As Object, e As System.EventArgs) Handles cbMonth.SelectedIndexChanged, _
        cbYear.SelectedIndexChanged
        dataChanged()
        ' dataChanged must run first, because fillDataShiftplans and setLogicalParent read the
        ' validity it has just updated.
        fillDataShiftplans(validity)
        setLogicalParent()
    End Sub
    Private Sub GUIuserNameChanges(sender As Object, e As System.EventArgs) Handles tbNameTag.TextChanged
        dataChanged()
    End Sub
    ''' <summary>
    ''' Gather all data from form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dataChanged()

        If Not formReady Then
            Return
        End If
        Dim fullname As String
        Dim errorVisible As Boolean
        Dim tempValidity As Date


        errorVisible = False
        If cbMonth.SelectedIndex = -1 Then
            errorVisible = True
        End If
        If cbYear.SelectedIndex = -1 Then
            errorVisible = True
        End If
        If errorVisible Then
            ' Sentinel validity used while month or year is unselected; it is also what the name
            ' preview would carry.
            tempValidity = New Date(1900, 1, 1)
        Else
            ' Example: month index 2 and year index 11 give the first of March of the current
            ' year, since startYear is eleven years back.
            tempValidity = New Date(cbYear.SelectedIndex + startYear, _
                                cbMonth.SelectedIndex + 1, 1)
        End If

        ' If neither radio button is checked, the name starts with "_" and shiftplanType keeps its
        ' earlier value.
        fullname = ""
        If radType_Release.Checked Then
            fullname = "rel"
            shiftplanType = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Release
        Else
            If radType_Final.Checked Then
                fullname = "fin"
                shiftplanType = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final
            End If
        End If
        ' Produces names such as rel_03.yyyy_Release: type prefix, validity month and year, then
        ' the free name tag.
        fullname &= "_" & tempValidity.ToString("MM.yyyy") & "_" & tbNameTag.Text

        lblError.Visible = errorVisible
        If errorVisible = True Then
            shiftplanFullName = ""
            validity = New Date(1900, 1, 1)
            lblFullShiftPlanName.Text = ""
        Else
            validity = tempValidity
            shiftplanFullName = fullname
            lblFullShiftPlanName.Text = fullname
        End If

    End Sub

    ''' <summary>
    ''' check name and saves preceding shiftplan, then closes form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCreate_Click(sender As Object, e As System.EventArgs) Handles btnCreate.Click

        ' Rechecks the selections, because the error state of dataChanged only hides the label and
        ' clears the name.
        If cbMonth.SelectedIndex = -1 Or cbYear.SelectedIndex = -1 Or shiftplanFullName = "" Then
            lblError.Visible = True
            Return
        End If
        precedingShiftplan = precedingshiftplans(cmbPrecedingShiftPlans.SelectedIndex)

        Dim errorExists As Boolean = False
        ' Compares the new name with every plan in every complete shift plan; any exact match
        ' blocks creation.
        For iPlan As Integer = 0 To myShiftPlans.Count - 1
            For jPlan As Integer = 0 To myShiftPlans(iPlan).shiftplans.shiftPlans.Count - 1
                If myShiftPlans(iPlan).shiftplans.shiftPlans(jPlan).name = shiftplanFullName Then
                    errorExists = True
                End If
            Next
        Next
        If errorExists Then
            myMessage = New frmMessage("i", "Same name detected", "A shift plan with that name already exists. Please select another name", Nothing)
            ' Returns without closing, so the user can change the name tag and try again.
            Return
        End If
        create = True
        If cmbCopyShiftPlans.SelectedIndex <> -1 Then
            dataShiftplan = datashiftplans(cmbCopyShiftPlans.SelectedIndex)
        Else
            dataShiftplan = New clsShiftPlan()
        End If
        Close()
    End Sub

    Private Sub arrangeForm()

        Dim i As Integer
        Dim j As Integer
        Dim currentCompleteShiftPlan As clsCompleteShiftPlan
        ' cbYear then spans sixteen years, from eleven years back to four years ahead, with the
        ' current year at index 11.
        startYear = Date.Now.Year - 11

        With cbMonth.Items
            .Clear()
            For imonth As Integer = 1 To 12
                .Add(imonth.ToString("00"))
            Next
        End With

        With cbYear.Items
            .Clear()
            For iyear As Integer = startYear To startYear + 5 + 10
                .Add(iyear.ToString("0000"))
            Next
        End With

        cmbPrecedingShiftPlans.Items.Clear()
        cmbPrecedingShiftPlans.Items.Add("<none>")
        cmbPrecedingShiftPlans.SelectedIndex = 0
        precedingshiftplans = New List(Of clsShiftPlan)
        precedingshiftplans.Add(Nothing)
        For i = 0 To myShiftPlans.Count - 1
            currentCompleteShiftPlan = myShiftPlans(i)
            For j = 0 To currentCompleteShiftPlan.shiftplans.shiftPlans.Count - 1
                precedingshiftplans.Add(currentCompleteShiftPlan.shiftplans.shiftPlans(j))
                With currentCompleteShiftPlan.shiftplans.shiftPlans(j)
                    cmbPrecedingShiftPlans.Items.Add(.shiftPlanTypeName & ": " & .name)
                End With
            Next
        Next

    End Sub
    Private Sub fillDataShiftplans(ByVal inDate As Date)
        Dim j As Integer
        Dim i As Integer

        datashiftplans = New List(Of clsShiftPlan)

        With cmbCopyShiftPlans.Items
            .Clear()
            .Add("<none>")
            datashiftplans.Add(Nothing)
            For i = 0 To myShiftPlans.Count - 1
                For j = 0 To myShiftPlans(i).shiftplans.shiftPlans.Count - 1
                    ' Only plans whose validity equals the given date exactly are offered for
                    ' copying.
                    If myShiftPlans(i).shiftplans.shiftPlans(j).validity = inDate Then

                        .Add(myShiftPlans(i).shiftplans.shiftPlans(j).name)
                        datashiftplans.Add(myShiftPlans(i).shiftplans.shiftPlans(j))
                    End If
                Next
            Next
        End With
    End Sub
    Private Sub frmNewShiftplan_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Keeps dataChanged and setLogicalParent inert while the selections below raise change
        ' events.
        formReady = False
        arrangeForm()
        Dim i, j As Integer
        Dim latest_Type As clsShiftPlan.shiftPlanTypeEnum
        Dim latest_i As Integer
        Dim latest_j As Integer

        'get latest shift plan for copy
        latest_i = 0
        latest_j = 0
        latest_Type = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Release
        If myShiftPlans.Count <> 0 Then
            For i = 0 To myShiftPlans.Count - 1
                For j = 0 To myShiftPlans(i).shiftplans.shiftPlans.Count - 1
                    'finds latest shiftplan by date
                    If myShiftPlans(i).shiftplans.shiftPlans(j).validity > myShiftPlans(latest_i).shiftplans.shiftPlans(latest_j).validity Then
                        latest_i = i
                        latest_j = j
                        latest_Type = myShiftPlans(i).shiftplans.shiftPlans(j).shiftPlanType
                    Else
                        'if date equal checks type
                        If myShiftPlans(i).shiftplans.shiftPlans(j).validity = myShiftPlans(latest_i).shiftplans.shiftPlans(latest_j).validity Then
                            If myShiftPlans(i).shiftplans.shiftPlans(j).shiftPlanType > myShiftPlans(latest_i).shiftplans.shiftPlans(latest_j).shiftPlanType Then
                                latest_i = i
                                latest_j = j
                                latest_Type = myShiftPlans(i).shiftplans.shiftPlans(j).shiftPlanType
                            End If
                        End If
                    End If
                Next
            Next
        Else
            ' Marks that no plan exists, so no suggestion is made and the month and year stay
            ' unselected.
            latest_i = -1
            latest_j = -1
        End If

        If (latest_i <> -1) And (latest_j <> -1) Then
            Dim suggestDate As Date
            Dim suggestType As clsShiftPlan.shiftPlanTypeEnum

            'if latest final is chosen, a release of the next month is suggested
            If latest_Type = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final Then
                suggestDate = myShiftPlans(latest_i).shiftplans.shiftPlans(latest_j).validity.AddMonths(1)
                suggestType = clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Release
            Else
                suggestDate = myShiftPlans(latest_i).shiftplans.shiftPlans(latest_j).validity
                ' Adds one to the enum value; only Release and Final are acted on by the Select
                ' Case below.
                suggestType = myShiftPlans(latest_i).shiftplans.shiftPlans(latest_j).shiftPlanType + 1
            End If

            Select Case suggestType
                Case clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Release
                    radType_Release.Checked = True
                Case clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final
                    radType_Final.Checked = True
            End Select
            cbMonth.SelectedIndex = suggestDate.Month - 1
            ' The suggested year must lie within the sixteen listed years for this index to be
            ' valid.
            cbYear.SelectedIndex = suggestDate.Year - startYear

        End If
        formReady = True
        If (latest_i <> -1) And (latest_j <> -1) Then
            ' Runs the full refresh once formReady is set, since the handlers fired during loading
            ' returned early.
            GUIuserValidityChanges(Me, EventArgs.Empty)
        End If

    End Sub

    Private Sub setLogicalParent()

        If Not formReady Then
            Return
        End If

        Dim latest_Type As clsShiftPlan.shiftPlanTypeEnum
        Dim i As Integer
        Dim latest_i As Integer

        'calculate suggest for preceding
        latest_i = 0
        latest_Type = -1
        ' Starts at 1 to skip the Nothing placeholder, and looks for a plan whose validity is
        ' exactly one month before the chosen validity.
        For i = 1 To precedingshiftplans.Count - 1
            ' The strict comparison keeps the highest type, and the first such plan on ties.
            If (precedingshiftplans(i).validity.AddMonths(1) = validity) And (latest_Type < precedingshiftplans(i).shiftPlanType) Then
                latest_Type = precedingshiftplans(i).shiftPlanType
                latest_i = i
            End If
        Next
        cmbPrecedingShiftPlans.SelectedIndex = latest_i

        'suggest next type
        latest_Type = getLatestShiftPlanType(validity)
        ' With no plan yet for this month a release is suggested, otherwise a final; changing the
        ' radios runs planTypeClick and updates the name.
        Select Case latest_Type
            Case -1
                radType_Release.Checked = True
            Case clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Release, clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final
                radType_Final.Checked = True
        End Select

        'calculate suggest for copy
        latest_Type = -1
        latest_i = 0
        For i = 1 To datashiftplans.Count - 1
            If datashiftplans(i).shiftPlanType > latest_Type Then
                latest_Type = datashiftplans(i).shiftPlanType
                latest_i = i
            End If
        Next
        cmbCopyShiftPlans.SelectedIndex = latest_i

    End Sub
    ''' <summary>
    ''' Returns the highest plan type among plans with exactly the given validity, or -1 when none
    ''' match.
    ''' </summary>
    Private Function getLatestShiftPlanType(ByVal inDate As Date) As clsShiftPlan.shiftPlanTypeEnum

        Dim currentCompleteShiftPlan As clsCompleteShiftPlan
        Dim currentHeadsShiftPlan As clsShiftPlan
        Dim i, j As Integer
        Dim maxType As clsShiftPlan.shiftPlanTypeEnum
        Dim found As Boolean

        maxType = -1
        found = False
        For i = 0 To myShiftPlans.Count - 1
            currentCompleteShiftPlan = myShiftPlans(i)
            For j = 0 To currentCompleteShiftPlan.shiftplans.shiftPlans.Count - 1
                currentHeadsShiftPlan = currentCompleteShiftPlan.shiftplans.shiftPlans(j)
                If currentHeadsShiftPlan.validity = inDate Then
                    found = True
                    If currentHeadsShiftPlan.shiftPlanType > maxType Then maxType = currentHeadsShiftPlan.shiftPlanType
                End If
            Next
        Next
        If Not found Then Return (-1)
        Return maxType

    End Function

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        ' Tells the caller nothing was created; dataShiftplan is cleared, but precedingShiftplan
        ' keeps any value it already had.
        create = False
        dataShiftplan = Nothing
        Me.Close()

    End Sub
End Class
