''' <summary>
''' Holds the shared display state and the routines that lay out and fill the shift plan window and
''' several other forms from settings and plan data. displayShiftPlan drives the main path: it
''' resets the day/row arrays and the column/agent maps, then createShiftPlanColumns,
''' createShiftPlanRows and prepareShiftPlanRows build the grids before shifts, warning supervisors,
''' agent balances and requirement checks are written. For the main, preceding-plan and data grids,
''' cell text, colors and tooltips go into clsDataGridFormat objects held in module fields rather
''' than straight into the cells. Column position links the grids: agentIndex_dgvShiftPlanCol gives
''' an agent's main-grid column, and the data, primes and counter grids use that column minus two.
''' Other routines fill combo boxes, tree views and the primes and shift-count grids, and
''' arrangeForms does the one-time setup of fixed columns and lists.
''' </summary>
Module modDisplay

#Region "Variables declarations"

    Public currentlyShownCompleteShiftPlan As clsCompleteShiftPlan = Nothing
    Public currentlyShownYear As Integer = -1
    ''' <summary>
    ''' The plan being drawn. displayShiftPlanTitle, displayShiftPlanMenu, createShiftPlanColumns
    ''' and updateSelectColumns read it directly, not their sp argument, so it must be set before
    ''' displayShiftPlan runs.
    ''' </summary>
    Public currentlyShownShiftPlan As clsShiftPlan = Nothing
    Public currentlyShownShiftPlan_index As Integer
    ''' <summary>
    ''' The preceding month's plan. When it is Nothing, displayShiftPlan skips the five-day preview
    ''' grid and, if displayLastShiftPlan is set, shows lblNoPrecedingPlan instead.
    ''' </summary>
    Public currentlyShownLastShiftPlan As clsShiftPlan = Nothing

    Public currentSelectedDayIndex As Integer = -1
    Public currentSelectedUserIndex As Integer = -1
    ''' <summary>
    ''' Agent abbreviations in column order, rebuilt by createShiftPlanColumns. Position i is the
    ''' i-th agent column in the main grid (column i + 3) and in the data, primes and counter grids
    ''' (column i + 1).
    ''' </summary>
    Public currentShownShiftPlanAgentList As List(Of String)
    Public currentlyShownCompleteShiftPlanIndex As Integer = -1

    Public dgvShiftPlan_Bar As List(Of Integer)
    ''' <summary>
    ''' Column-to-agent map for dgvShiftPlan, with one entry per column so list position equals
    ''' column index. The weekday, date, day-type, Alertes and Checks columns hold -1; agent columns
    ''' hold the agent's index in mysett.agents.
    ''' </summary>
    Public dgvShiftPlanCol_agentIndex As List(Of Integer)
    ''' <summary>
    ''' displayShiftPlan empties these two lists and createShiftPlanColumns refills them by
    ''' appending only, so they must be new before each layout.
    ''' </summary>
    Public dgvDataCol_agentIndex As List(Of Integer)
    ''' <summary>
    ''' Agent-to-column map, the inverse of dgvShiftPlanCol_agentIndex: one slot per agent in
    ''' mysett.agents, -1 when the agent has no column on the current plan. Subtracting 2 gives the
    ''' agent's column in dgvData, dgvPrimes and dgvShiftCounter, which have one title column
    ''' instead of three leading columns.
    ''' </summary>
    Public agentIndex_dgvShiftPlanCol As List(Of Integer)
    Public agentIndex_dgvDataCol As List(Of Integer)

    ''' <summary>
    ''' Column indices set by createShiftPlanColumns: the first agent column (3), the Alertes column
    ''' and the Checks column. They stay -1 until a plan has been laid out.
    ''' </summary>
    Public dgvShiftPlan_age_ColIndex As Integer = -1
    Public dgvShiftPlan_sup_ColIndex As Integer = -1
    Public dgvShiftPlan_req_ColIndex As Integer = -1

    ''' <summary>
    ''' Cell formats for the main grid, the preceding-plan grid and dgvData. Each is replaced when
    ''' its grid's rows are rebuilt, and the display routines write text, colors, tooltips and
    ''' markers into these objects rather than into the grid cells.
    ''' </summary>
    Public dgvShiftPlan_Format As clsDataGridFormat
    Public dgvLastShiftPlan_Format As clsDataGridFormat
    Public dgvData_Format As clsDataGridFormat

    Public dgvData_Row_TotalHours As Integer
    Public dgvData_Row_ExtraHours As Integer
    Public dgvData_Row_StandbyHours As Integer
    Public dgvData_Row_CongePolHours As Integer
    Public dgvData_Row_CongeHours As Integer
    Public dgvData_Row_TOTAL As Integer
    Public dgvData_Row_ToDo As Integer
    Public dgvData_Row_NewWage As Integer

    Public dgvData_Row_delta As Integer
    Public dgvData_Row_delta_noExtra As Integer
    Public dgvData_Row_delta_First As Integer
    Public dgvData_Row_CongetoCET As Integer
    Public dgvData_Row_CongeCET As Integer
    Public dgvData_Row_ShiftCount As Integer
    Public dgvData_Row_newConge As Integer

    ''' <summary>
    ''' Bit flags read by putValueInDgvCell. Each value is a distinct bit, so adding them equals
    ''' Or-ing them: Bold + RedGreen + ShowPlus gives 7, which displayAgentPrimes uses for its delta
    ''' rows.
    ''' </summary>
    Public Enum valueDisplayEnum
        valueDisplay_Bold = &H1
        valueDisplay_RedGreen = &H2
        valueDisplay_ShowPlus = &H4
        valueDisplay_Grey = &H8
    End Enum

    ''' <summary>
    ''' Row indices in dgvPrimes, assigned by createShiftPlanRows with three rows per prime type in
    ''' real, norm, delta order: 1TSA is 0–2, 1TDI 3–5, 1TNU 6–8, 1TFE 9–11 and TOTAL 12–14.
    ''' prepareShiftPlanRows and displayAgentPrimes also use these numbers directly.
    ''' </summary>
    Public dgvPrimes_Row_1TSA_real, dgvPrimes_Row_1TDI_real, dgvPrimes_Row_1TNU_real, dgvPrimes_Row_1TFE_real As Integer
    Public dgvPrimes_Row_1TSA_norm, dgvPrimes_Row_1TDI_norm, dgvPrimes_Row_1TNU_norm, dgvPrimes_Row_1TFE_norm As Integer
    Public dgvPrimes_Row_1TSA_delta, dgvPrimes_Row_1TDI_delta, dgvPrimes_Row_1TNU_delta, dgvPrimes_Row_1TFE_delta As Integer
    Public dgvPrimes_Row_TOTAL_real, dgvPrimes_Row_TOTAL_norm, dgvPrimes_Row_TOTAL_delta As Integer

    ''' <summary>
    ''' Number of fixed columns arrangeForms creates in dgvAgentHistory: 7, or 8 when the extra
    ''' warning column is added for the whoami value tested there. It stays -1 until arrangeForms
    ''' has run.
    ''' </summary>
    Public dgvAgentPeriodsFixedColumnCount As Integer = -1

    ''' <summary>
    ''' One visibility flag per dgvData row. updateSelectColumns creates the list on its first call
    ''' and overwrites every entry on each later call; it is Nothing until then.
    ''' </summary>
    Public dataRowsVisible As List(Of Boolean) = Nothing

    ''' <summary>
    ''' Day-to-row and row-to-day maps for the main grid. Each Sunday is followed by a separator row
    ''' whose row-to-day slot stays -1, which prepareShiftPlanRows uses to paint it gray.
    ''' </summary>
    Public gridRowIndexForDay() As Integer
    Public dayIndexForRow() As Integer
    ''' <summary>
    ''' The same maps for the preceding-plan grid. Only its last five days are laid out, so all
    ''' other slots stay -1.
    ''' </summary>
    Public gridRowIndexForDayLast() As Integer
    Public dayIndexForRowLast() As Integer
#End Region

#Region "consts"
    Public Const frmWelcomeHorzonalPanels As Integer = 5
    ''' <summary>
    ''' Height of each day row in the shift plan grids. createShiftPlanRows also adds it to the
    ''' running grid height for every day.
    ''' </summary>
    Public Const shiftPlanMainGridRowHeight As Integer = 15
    ''' <summary>
    ''' Row height in dgvData, dgvPrimes and dgvShiftCounter. updateSelectColumns uses it to size
    ''' dgvData from its visible rows.
    ''' </summary>
    Public Const shiftPlanDataGridRowHeight As Integer = 16
    ''' <summary>
    ''' Besides title height, arrangeForms uses this value as a 24-pixel column width in the office
    ''' and agent history grids.
    ''' </summary>
    Public Const subWindowTitleHeight As Integer = 24
    Public Const subWindowTitleFontSize As Integer = 12
    Public Const subWindowTitleFontStyle As FontStyle = FontStyle.Bold
    Public Const subWindowsubTitleHeight As Integer = 16
    Public Const subWindowSubTitleFontSize As Integer = 8
    Public Const subWindowSubTitleFontStyle As FontStyle = FontStyle.Regular

    ''' <summary>
    ''' Monday first, so Weekday(date, vbMonday) - 1 indexes it; the shift grids show the first
    ''' three letters of each name.
    ''' </summary>
    Public WeekDay_Str() As String = {"Lundi", "Mardi", "Mercredi", "Jeudi", "Vendredi", "Samedi", "Dimanche"}

    Public monthStr() As String = {"Janvier", "Février", "Mars", "Avril", "Mai", "Juin", "Juillet", "Août", "Septembre", "Octobre", "Novembre", "Décembre"}
    ''' <summary>
    ''' Order matters: getComboBoxStateColor maps positions 0 to 3 to color keys, and arrangeForms
    ''' fills the action-point state box from this array in the same order.
    ''' </summary>
    Public projectStates() As String = {"not started", "ongoing", "done", "overdue"}

    ''' <summary>
    ''' Width of every agent column. createShiftPlanColumns computes it and reuses it for the data,
    ''' primes and counter grids so their agent columns line up under the main grid.
    ''' </summary>
    Public agentWidth As Integer
    ''' <summary>
    ''' A single Font instance shared by several grids and by dgvData_Format.
    ''' </summary>
    Public shiftPlanFont As New Font("Tahoma", 8)

    Public popupOffsets As Size

    Public totalMs As Long
#End Region

#Region "display Object"

    Public Function displayOfficeList(ByRef offices As clsOfficeTypeList) As Boolean
        Dim i As Integer
        Try
            displayOfficeList = True
        Catch ex As Exception
            MyLog.NewError("Function: displayOfficeList" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            displayOfficeList = False
        End Try
    End Function

    ''' <summary>
    ''' Fills every agent picker from agents.agents in list order, so item i in each list or combo
    ''' box is agent i. Any failure is logged and returns False, leaving the remaining controls
    ''' unfilled.
    ''' </summary>
    Public Function displayAgentList(ByRef agents As clsAgentList) As Boolean
        Dim i As Integer
        Dim j As Integer
        Try
            'display SO users
            frmSpecialOccurrences.SOAgentindex = New List(Of Integer)
            ' Iterating a one-element array keeps the same pattern as the multi-control loops
            ' below.
            For Each chk As CheckedListBox In {frmSpecialOccurrences.clbSOAgents}
                With chk.Items
                    .Clear()
                    For i = 0 To agents.agents.Count - 1
                        .Add(agents.agents(i).name & " " & agents.agents(i).foreName, False)
                        'sort the agent index
                        frmSpecialOccurrences.SOAgentindex.Add(i)
                    Next
                End With
            Next

            'display chkList selection columns
            For Each chk As CheckedListBox In {frmSelectColumns.clbMasterVisibleUsers}
                With chk
                    With .Items
                        .Clear()
                        For j = 0 To agents.agents.Count - 1
                            .Add(agents.agents(j).name & " " & agents.agents(j).foreName)
                        Next
                    End With

                    ' All agents start checked. displayShiftPlanAllAgentSoldes reads item i of
                    ' this list as the visibility of agent i, so the list must stay in mysett
                    ' agent order.
                    For j = 0 To .Items.Count - 1
                        .SetItemChecked(j, True)
                    Next
                End With
            Next

            'display combobox
            For Each cb As ComboBox In {frmExtraSoldes.cbExtraSoldeAgent,
                                        frmExtraSoldes.cbExtraSoldeFilterAgent,
                                        frmLogin.cbUser,
                                        frmCongeWishTools.cmbCongeToolsAgents,
                                        frmAgentSettings.cbResetPasswordAgent,
                                        frmAgentSettings.cbSelectedAgent,
                                        frmAgentSettings.cb_TWES_Agent,
                                        frmAgentSettings.cb_OWC_Agent,
                                        frmExtraShiftWork.cbAgentSelect}

                With cb
                    With .Items()
                        ' Clearing the items also drops the current selection, so each combo box
                        ' has no selected agent after a refresh.
                        .Clear()
                        For j = 0 To agents.agents.Count - 1
                            .Add(agents.agents(j).name & " " & agents.agents(j).foreName)
                        Next
                    End With
                End With
            Next

            displayAgentList = True
        Catch ex As Exception
            MyLog.NewError("Function: displayAgentList" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            displayAgentList = False
        End Try
    End Function

    Private Sub doWhoAmISettings()
        ' The assessor checkbox is enabled only when whoami matches the literal tested here;
        ' doWhoAmISettings runs last in arrangeForms.
        frmSettings.cbisCompetenceAssessor.Enabled = whoami = "MET"
    End Sub

    ''' <summary>
    ''' One-time setup of fixed grids and selection lists across the forms. All steps run in a
    ''' single Try, so an exception stops the remaining setup, is logged, and makes the function
    ''' return False.
    ''' </summary>
    Public Function arrangeForms() As Boolean
        'arrange the forms on specific locations:
        Try

            'dataGridView settings
            DoubleBuffered(frmShiftPlan.dgvLastShiftplan, True)
            ' Double buffering is turned on for the frequently repainted grids. The DoubleBuffered
            ' helper below sets it through reflection because the property is not public on
            ' DataGridView.
            DoubleBuffered(frmShiftPlan.dgvShiftPlan, True)
            DoubleBuffered(frmShiftPlan.dgvData, True)
            DoubleBuffered(frmShiftPlan.dgvPrimes, True)
            DoubleBuffered(frmShiftPlan.dgvShiftCounter, True)
            DoubleBuffered(frmWeekendPlanner.dgvWeekends, True)
            DoubleBuffered(frmSettings.dgvOfficeTypes, True)
            DoubleBuffered(frmSettings.dgvAgentHistory, True)
            DoubleBuffered(frmMeetings.dgvMeetings, True)
            DoubleBuffered(frmEmailShiftPlan.dgvEMail, True)
            DoubleBuffered(frmStatistics.dgvPrimes, True)
            DoubleBuffered(frmShiftStatisticsSettings.dgvShiftQuerySettings, True)


            ' The optional updates text is read from the data folder beside the executable. When
            ' the file is missing, the updates box keeps whatever text it already had.
            Dim updatefile As String = Application.StartupPath & "\data\updates.txt"
            If System.IO.File.Exists(updatefile) Then
                Dim updateText As String = System.IO.File.ReadAllText(updatefile)
                frmLog.rtbUpdates.Text = updateText
            End If

            'conge submission tool
            With frmCongeWish
                ' The filter entries are added in a fixed order; SelectedIndex 0 selects "show all
                ' congés".
                With .cbCongeDisplayFilter
                    With .Items
                        .Clear()
                        .Add("show all congés")
                        .Add("show only pending congés")
                        .Add("show only ongoing congés")
                        .Add("show only approved congés")
                        .Add("show only declined congés")
                    End With
                    .SelectedIndex = 0
                End With
            End With

            With frmWelcome
                .lblVersion.Text = Application.ProductVersion
            End With
            ' Refreshes the pending-count labels on the welcome form; both read the shared
            ' extra-solde and congé lists.
            displayPendingExtraSoldes()
            displayPendingConges()

            With frmShiftPlan
                ' Setting MinimumSize and MaximumSize to the same value locks the form at 1503 x
                ' 950. createShiftPlanColumns lays the main grid out for a fixed 1265-pixel width.
                .Size = New Size(1503, 950)
                .MinimumSize() = .Size
                .MaximumSize() = .Size

                'fonts
                With .dgvShiftPlan
                    .DefaultCellStyle.SelectionForeColor = Color.Black
                    .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Font = shiftPlanFont
                End With
                With .dgvLastShiftplan
                    .Font = shiftPlanFont
                End With
                With .dgvPrimes
                    .Font = shiftPlanFont
                End With
                With .dgvShiftCounter
                    .Font = shiftPlanFont
                End With

            End With

            'office settings
            With frmSettings.dgvOfficeTypes
                ' Rebuilds the office type grid with 11 columns: the enable check, a read-only
                ' name, seven weekday checks named chk_Wd0 to chk_Wd6 and headed M T W T F S S,
                ' then the display and printed columns.
                .Columns.Clear()
                Dim MyCheckBoxColumn As New DataGridViewCheckBoxColumn
                .Columns.Add(MyCheckBoxColumn)
                With MyCheckBoxColumn
                    .HeaderText = ""
                    .Name = "chk_Enabled"
                    .Width = 22
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With

                ' Columns.Add returns the new column's index, which is used directly to reach the
                ' column just added; the last column is then reached again through Columns.Count -
                ' 1.
                .Columns(.Columns.Add("clmName", "shift type")).HeaderText = "shift type"
                With .Columns(.Columns.Count - 1)
                    .Width = 140
                    .Name = "chk_Name"
                    .ReadOnly = True
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With

                Dim weekdayLetters() As String = {"M", "T", "W", "T", "F", "S", "S"}
                Dim i As Integer
                For i = 0 To 6
                    Dim MyCheckBoxColumn2 As New DataGridViewCheckBoxColumn
                    .Columns.Add(MyCheckBoxColumn2)
                    With MyCheckBoxColumn2
                        .HeaderText = weekdayLetters(i)
                        .Name = "chk_Wd" & CStr(i)
                        .Width = subWindowTitleHeight
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With
                Next

                .Columns(.Columns.Add("clmDisplay", "display")).HeaderText = "display"
                With .Columns(.Columns.Count - 1)
                    .Width = 60
                    .Name = "chk_Display"
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With

                .Columns(.Columns.Add("clmPrinted", "printed")).HeaderText = "printed"
                With .Columns(.Columns.Count - 1)
                    .Width = 60
                    .Name = "chk_Printed"
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
            End With

            'agent history
            With frmSettings.dgvAgentHistory
                ' Rebuilds the agent history grid: the enable check, the from date, hours per
                ' week, congé politique, then the trainee, horaire mobile and shown-on-plan
                ' checks.
                .Columns.Clear()
                Dim d_MyCheckBoxColumn As New DataGridViewCheckBoxColumn
                .Columns.Add(d_MyCheckBoxColumn)
                With d_MyCheckBoxColumn
                    .HeaderText = ""
                    .Name = "clm_Enabled"
                    .Width = 22
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With

                .Columns(.Columns.Add("clmDate", "date")).HeaderText = "from date"
                With .Columns(.Columns.Count - 1)
                    .Width = 74
                    .Name = "chk_date"
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With

                .Columns(.Columns.Add("clmHours", "hours")).HeaderText = "hours per week"
                With .Columns(.Columns.Count - 1)
                    .Width = subWindowTitleHeight
                    .Name = "clm_v_hours"
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With

                .Columns(.Columns.Add("clmcongePol", "congé politique")).HeaderText = "congé politique *1"
                With .Columns(.Columns.Count - 1)
                    .Width = subWindowTitleHeight
                    .Name = "clm_v_congepolitique"
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With

                Dim d_MyCheckBoxColumn9 As New DataGridViewCheckBoxColumn
                .Columns.Add(d_MyCheckBoxColumn9)
                With d_MyCheckBoxColumn9
                    .HeaderText = "trainee"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Name = "clm_v_Trainee"
                    .Width = 22
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With

                Dim d_MyCheckBoxColumn3 As New DataGridViewCheckBoxColumn
                .Columns.Add(d_MyCheckBoxColumn3)
                With d_MyCheckBoxColumn3
                    .HeaderText = "horaire mobile"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Name = "clm_v_horairemobile"
                    .Width = 22
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With

                Dim d_MyCheckBoxColumn4 As New DataGridViewCheckBoxColumn
                .Columns.Add(d_MyCheckBoxColumn4)
                With d_MyCheckBoxColumn4
                    .HeaderText = "shown on shift plan"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Name = "clm_v_isshown"
                    .Width = 22
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With

                Dim d_MyCheckBoxColumn5 As New DataGridViewCheckBoxColumn

                ' The warning column is always configured but added only when whoami matches the
                ' tested value, so the grid ends with 7 or 8 fixed columns.
                With d_MyCheckBoxColumn5
                    .HeaderText = "is warning sup."
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Name = "clm_v_warningsup"
                    .Width = 22
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                If whoami = "MET" Then
                    .Columns.Add(d_MyCheckBoxColumn5)
                End If


                ' Records the fixed column count after the optional warning column, so the value
                ' reflects whichever layout was built.
                dgvAgentPeriodsFixedColumnCount = .ColumnCount
            End With

            With frmSettings.dgvRequirements
                ' The requirements grid has an amount column followed by four option columns
                ' headed Option 1 to Option 4.
                .Columns.Clear()
                With .Columns(.Columns.Add("clmAmount", "amount"))
                    .HeaderText = "amount"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Width = 60
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                With .Columns(.Columns.Add("clmPost1", "Option 1"))
                    .HeaderText = "Option 1"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Width = 66
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                With .Columns(.Columns.Add("clmPost1", "Option 2"))
                    .HeaderText = "Option 2"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Width = 66
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                With .Columns(.Columns.Add("clmPost1", "Option 3"))
                    .HeaderText = "Option 3"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Width = 66
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                With .Columns(.Columns.Add("clmPost1", "Option 4"))
                    .HeaderText = "Option 4"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Width = 66
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
            End With

            With frmSettings.lblRequirementsInfo
                ' The info text tells users that amounts are typed into the grid and that an
                ' amount of 0 deletes a line after confirmation.
                .Text = "- Amounts have to be entered directly into the grid" & vbNewLine &
                    "- Setting an amount to 0 will delete a line (after confirmation)"
            End With

            'email settings
            With frmEmailShiftPlan
                With .dgvEMail
                    ' The e-mail grid gets 10 columns. The text columns are read-only, while the
                    ' PDF, XLSX and send check boxes are left editable.
                    .Columns.Clear()

                    With .Columns(.Columns.Add("clmAgentName", "Agent Name"))
                        .Width = 135
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    Dim pdfCheckBoxColumn As New DataGridViewCheckBoxColumn
                    .Columns.Add(pdfCheckBoxColumn)
                    With pdfCheckBoxColumn
                        .HeaderText = "PDF?"
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .Name = "clmCreatePDF"
                        .Width = 50
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmPDFFileName", "PDF attachment filename"))
                        .Width = 170
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmPDFAge", "age"))
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .Width = 43
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    Dim xlsxCheckBoxColumn As New DataGridViewCheckBoxColumn
                    .Columns.Add(xlsxCheckBoxColumn)
                    With xlsxCheckBoxColumn
                        .HeaderText = "XLSX?"
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .Name = "clmCreateXLSX"
                        .Width = 50
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmXLSXFileName", "XLSX attachment filename"))
                        .Width = 170
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmXLSXAge", "age"))
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .Width = 43
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmEmail", "EMail address"))
                        .Width = 215
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    Dim sendCheckBoxColumn As New DataGridViewCheckBoxColumn
                    .Columns.Add(sendCheckBoxColumn)
                    With sendCheckBoxColumn
                        .HeaderText = "send?"
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .Name = "clmSendEmail"
                        .Width = 40
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmAddText", "Additional Text"))
                        .Width = 230
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With
                End With
            End With

            'extra solde
            With frmExtraSoldes
                'extra solde filter
                With .cbExtraSoldeFilterDecision
                    ' The filter entries are added in a fixed order; index 0 shows all requests.
                    With .Items
                        .Clear()
                        .Add("show all")
                        .Add("show only pending")
                        .Add("show only accepted")
                        .Add("show only declined")
                    End With
                    .SelectedIndex = 0
                End With
                With .dgvExtraSoldes
                    ' The extra solde grid gets 13 read-only, unsortable columns: dates, agent,
                    ' amount, the four prime columns, agent comment and the three decision
                    ' columns.
                    .Columns.Clear()

                    With .Columns(.Columns.Add("clmDate", "Date"))
                        .Width = 73
                        .HeaderText = "e.s. date"
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmentryDate", "Entry date"))
                        .Width = 73
                        .HeaderText = "entry date"
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmAgent", "Agent"))
                        .Width = 125
                        .HeaderText = "Agent"
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmAmount", "Amount"))
                        .Width = 48
                        .HeaderText = "+/-"
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmTDI", "1TDI"))
                        .Width = 50
                        .HeaderText = "1TDI"
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmTFE", "1TFE"))
                        .Width = 50
                        .HeaderText = "1TFE"
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmTNU", "1TNU"))
                        .Width = 50
                        .HeaderText = "1TNU"
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmTSA", "1TSA"))
                        .Width = 50
                        .HeaderText = "1TSA"
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmAgentComment", "Comment"))
                        .Width = 321
                        .HeaderText = "agent comment"
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmHoDApproved", "HoD approval"))
                        .Width = 64
                        .HeaderText = "HoD Approval"
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmHoDAmount", "HoD Amount"))
                        .Width = 48
                        .HeaderText = "HoD +/-"
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmHoDComment", "HoDComment"))
                        .Width = 380
                        .HeaderText = "HoD Comment"
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                End With

                ' Index 0 is the default for both combo boxes: "extra hours" for the type and
                ' "decision pending" for the decision.
                With .cbExtraSoldeType
                    With .Items
                        .Clear()
                        .Add("extra hours")
                        .Add("extra Congé")
                    End With
                    .SelectedIndex = 0
                End With
                With .cbExtraSoldeDecision
                    With .Items
                        .Clear()
                        .Add("decision pending")
                        .Add("accepted")
                        .Add("declined")
                    End With
                    .SelectedIndex = 0
                End With

            End With

            'meetings
            Dim meetDummy As New clsMeeting
            With frmMeetings
                ' The meeting type list is fixed; the same five entries are added on every run.
                With .cbMeetingType
                    With .Items
                        .Clear()
                        .Add("MET")
                        .Add("QMS/SMS/EMS")
                        .Add("Managment")
                        .Add("Safety Officer Meeting")
                        .Add("Quality Officer Meeting")
                    End With
                End With
            End With

            'news
            With frmAgentSettings
                ' The news grid starts with an image column whose Image is the default picture for
                ' rows that set none, followed by title, description and button columns.
                With .dgvNews
                    .Columns.Clear()
                    Dim MyImageColumn As New DataGridViewImageColumn
                    Dim myImage As Image = My.Resources.info_big
                    .Columns.Add(MyImageColumn)
                    MyImageColumn.Image = myImage
                    MyImageColumn.HeaderText = "Image"
                    MyImageColumn.Name = "img"
                    MyImageColumn.Width = 52

                    With .Columns(.Columns.Add("clmTitle", "Title"))
                        .Width = 100
                        .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                        .DefaultCellStyle.Font = New Font("Tahoma", 10, FontStyle.Bold)
                        .HeaderText = "Type"
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmDesc", "Description"))
                        .Width = 400
                        .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                        .HeaderText = "Description"
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    With .Columns(.Columns.Add("clmButton", "Button"))
                        .Width = 120
                        .ReadOnly = True
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                End With

                With .cmbNewsDisplay
                    With .Items
                        .Clear()
                        .Add("All news")
                        .Add("Only unseen")
                        .Add("Only seen")
                    End With
                    ' The news filter defaults to index 1, "Only unseen".
                    .SelectedIndex = 1
                End With
                ' The checkbox mirrors the current encryptData flag, and the congé year box starts
                ' at the current calendar year.
                .cbEncodeData.Checked = encryptData
                .tbCongeYear.Text = CStr(System.DateTime.Now.Year)
            End With

            'prime statistics
            With frmStatistics
                With .cbDisplayType
                    With .Items
                        .Clear()
                        .Add("Primes raw (unponderated)")
                        .Add("Shift Count")
                        .Add("Primes raw / Shift count")
                        .Add("Days Congé")
                        .Add("Sick ratio")
                        .Add("Wishes")
                    End With
                    .SelectedIndex = 0
                End With
            End With

            'action point
            With frmProjectManagerActionPoint
                With .cbState
                    With .Items
                        .Clear()
                        ' Filled from projectStates so the item order matches the positions
                        ' getComboBoxStateColor tests.
                        For i As Integer = 0 To projectStates.GetUpperBound(0)
                            .Add(projectStates(i))
                        Next
                    End With
                End With
            End With

            'my din clock
            With frmMyDinClock
                ' The date filter starts at the latest month string that myDinData provides.
                .tbDateFilter.Text = myDinData.getLatestMonthString
            End With

            doWhoAmISettings()
            arrangeForms = True
        Catch ex As Exception
            MyLog.NewError("Function: arrangeForms" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            arrangeForms = False
        End Try
    End Function

    ''' <summary>
    ''' Shows "No requests pending." in black when the count is zero; otherwise it shows the count
    ''' in red, so 3 pending requests appear as "3 requests pending.".
    ''' </summary>
    Public Sub displayPendingExtraSoldes()
        With frmWelcome
            If myExtraSoldes.totalpending = 0 Then
                .lblExtraSoldePending.ForeColor = Color.Black
                .lblExtraSoldePending.Text = "No requests pending."
            Else
                .lblExtraSoldePending.ForeColor = Color.Red
                .lblExtraSoldePending.Text = myExtraSoldes.totalpending & " requests pending."
            End If
        End With
    End Sub

    Public Sub displayPendingConges()
        With frmWelcome

            ' Same rule as for extra soldes, using the pending count of the congé list, which is
            ' read once for the test and again for the text.
            If myCongeList.conges.totalpending() = 0 Then
                .lblCongePending.ForeColor = Color.Black
                .lblCongePending.Text = "No requests pending."
            Else
                .lblCongePending.ForeColor = Color.Red
                .lblCongePending.Text = myCongeList.conges.totalpending & " requests pending."
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sets the non-public DoubleBuffered property through reflection. If the lookup found no such
    ''' property, pi would be Nothing and SetValue would throw; arrangeForms's Try would then catch
    ''' that.
    ''' </summary>
    Public Sub DoubleBuffered(ByVal dgv As DataGridView, ByVal setting As Boolean)
        Dim dgvType As Type = dgv.[GetType]()
        Dim pi As Reflection.PropertyInfo = dgvType.GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        pi.SetValue(dgv, setting, Nothing)
    End Sub

    ''' <summary>
    ''' Draws one agent's shifts for one day into a single cell of the main or preceding-plan
    ''' format. It joins the texts of the shifts that pass the display filter, picks colors, sets
    ''' the TT, bureau and wish markers, and builds the tooltip. The tooltip, wish markers and bold
    ''' din-clock style apply only when primaryPlan is True.
    ''' </summary>
    Public Function displayShiftPlan_agentshift(ByRef grid As DataGridView, ByRef sp As clsShiftPlan, ByRef agentShifts As List(Of clsAgentShift), _
                            Optional ByVal multishiftDisplay As String = "", Optional ByVal primaryPlan As Boolean = False) As Boolean
        Dim i As Integer
        Try
            'I assume that I have the selected user in the datgridview.
            'Then, I can load the shifts in all the days

            If agentShifts.Count = 0 Then
                ' An empty list has no date or agent to place, so nothing is drawn and False is
                ' returned.
                Return False
            End If
            Dim shiftTextOldPlan As String = ""
            Dim shiftText As String = ""
            Dim backColor As Color = Color.Black
            Dim foreColor As Color = Color.White
            ' Finds the agent's column through its index in mysett.agents. An agent without a
            ' column maps to -1 and returns True with nothing drawn. An abbreviation missing from
            ' mysett.agents gives index -1, the list lookup throws, and the outer Catch logs the
            ' error and returns False.
            Dim agentColIndex As Integer = agentIndex_dgvShiftPlanCol(modfunctions.getAgentIndex(mysett.agents, agentShifts(0).agentAbbr))

            If agentColIndex = -1 Then
                Return True
            End If

            Dim dayIndex As Integer = 0
            Dim isDinClockagent As Boolean = False
            Dim hasWorkedShift As Boolean = False
            Dim userIndex As Integer

            If primaryPlan Then
                ' Despite its name, dayIndex holds the grid row for the shift's day, read from the
                ' primary or the preceding-plan map. Day 1 of the month is slot 0.
                dayIndex = gridRowIndexForDay(agentShifts(0).shiftDate.Day - 1)
            Else
                dayIndex = gridRowIndexForDayLast(agentShifts(0).shiftDate.Day - 1)
            End If
            userIndex = mysett.agents.getAgentIndex(agentShifts(0).agentAbbr)
            ' The tooltip starts with "dd.MM.yyyy; full name" and grows with the shift, meeting,
            ' comment and wish sections below.
            Dim formatDate As String = agentShifts(0).shiftDate.ToString("dd.MM.yyyy") & "; " & mysett.agents.agents(userIndex).getFullName
            Dim shiftDisplay As String = ""
            Dim meetingDisplay As String = ""
            Dim commentDisplay As String = ""
            Dim wishDisplay As String = ""

            ' The heading is singular for one shift and plural for two or more.
            If agentShifts.Count = 1 Then
                shiftDisplay = "Shift:"
            Else
                shiftDisplay = "Shifts:"
            End If

            Dim hasComment As Boolean = False

            For i = 0 To agentShifts.Count - 1

                Dim ashift As clsAgentShift = agentShifts(i)
                Dim show As Boolean = True

                ' getAgentShiftDisplay fills shiftText and both colors for this shift. Since the
                ' colors are overwritten on each pass, the last shift in the list decides the
                ' cell's colors.
                getAgentShiftDisplay(sp, agentShifts(i), shiftText, backColor, foreColor, False)

                Dim officetypeIndex As Integer = mysett.officetypes.getOfficeTypeIndex(ashift.officetype)
                Dim shiftTypeIndex As Integer = mysett.shifttypes.getShiftTypeIndex(ashift.shifttype)

                ' Office details and the TT and bureau markers are added only when the office type
                ' is known. A shift with an unknown office is left out of the tooltip but can
                ' still add its text to the cell.
                If officetypeIndex <> -1 Then

                    shiftDisplay = shiftDisplay & vbNewLine & _
                                    "Office: " & mysett.officetypes.officetype(officetypeIndex).name

                    If shiftTypeIndex <> -1 Then
                        shiftDisplay &= ", " & mysett.shifttypes.shifttype(shiftTypeIndex).name
                    Else
                        shiftDisplay &= ", ?"
                    End If
                    If ashift.isStandby Then
                        shiftDisplay &= " (Standby)"
                    End If
                    If ashift.isTeleTravail Then
                        shiftDisplay = shiftDisplay & " (Teletravail)"
                    End If
                    ' The TT and bureau markers are written per shift to the same cell, so with
                    ' several shifts the last known-office shift decides them.
                    If primaryPlan Then
                        dgvShiftPlan_Format.setCellTTIndication(dayIndex, agentColIndex, ashift.isTeleTravail)
                    Else
                        dgvLastShiftPlan_Format.setCellTTIndication(dayIndex, agentColIndex, ashift.isTeleTravail)
                    End If
                    If ashift.isBureau Then
                        shiftDisplay = shiftDisplay & " (Bureau)"
                    End If
                    If primaryPlan Then
                        dgvShiftPlan_Format.setCellBureauIndication(dayIndex, agentColIndex, ashift.isBureau)
                    Else
                        dgvLastShiftPlan_Format.setCellBureauIndication(dayIndex, agentColIndex, ashift.isBureau)
                    End If


                    ' One shift in an operational office on a date when the agent is a din-clock
                    ' agent is enough to make the cell text bold later.
                    If mysett.agents.agents(userIndex).workPeriods.isDinClockAgent(ashift.shiftDate) And mysett.officetypes.officetype(officetypeIndex).isOperational Then
                        isDinClockagent = True
                    End If

                End If

                ' Only the main grid honors the display mode. Operational hides shifts in
                ' non-operational offices. RestTime keeps every shift but replaces foreColor,
                ' which later becomes the cell background, with a rest-hours color, except on the
                ' plan's validity end date.
                If primaryPlan Then
                    Select Case frmShiftPlan.displayModeShifts
                        Case frmShiftPlan.displayMode_ShiftsEnum.displayMode_All
                            show = True
                        Case frmShiftPlan.displayMode_ShiftsEnum.displayMode_Operational
                            show = mysett.officetypes.isOfficeOperational(ashift.officetype)
                        Case frmShiftPlan.displayMode_ShiftsEnum.displayMode_RestTime
                            If agentShifts(i).shiftDate <> sp.validityEnd Then
                                foreColor = getRestHoursColor(sp.getAgentRestHours(agentShifts(i).shiftDate.Day - 1, agentShifts(i).agentAbbr))
                            End If
                            show = True
                    End Select
                Else
                    show = True
                End If

                ' Text from each shown shift is appended with "; " between entries, so two shifts
                ' give "A; B". A comment body, or a linked special occurrence that is found, sets
                ' hasComment; only the last comment body reaches the tooltip.
                If show AndAlso agentColIndex <> -1 Then
                    Dim comBody As String = sp.getCommentBody(ashift.comment)

                    If comBody <> "" Then
                        hasComment = True
                        Dim commentText As String = comBody
                        shiftTextOldPlan = shiftTextOldPlan & IIf(shiftTextOldPlan = "", "", "; ") & shiftText
                        commentDisplay = commentText

                    Else
                        shiftTextOldPlan = shiftTextOldPlan & IIf(shiftTextOldPlan = "", "", "; ") & shiftText
                        If ashift.specialOccurrenceLink <> "" Then
                            Dim spop As Integer = mySpecialOccurrences.getSpecialOccurrenceIndex(ashift.specialOccurrenceLink)
                            If spop <> -1 Then
                                hasComment = True
                            End If

                        End If
                    End If

                End If
                ' hasWorkedShift becomes True once any shift passes the display filter. When none
                ' does, the cell is blanked to white with no text.
                hasWorkedShift = hasWorkedShift Or show

                ' For release plans, and for final plans whose meeting is not closed, the tooltip
                ' says "is invited"; otherwise it says "did attend". Shifts without
                ' getsMeetingIndication add nothing, and a later shift's text replaces an earlier
                ' one.
                Dim meetingIndex As Integer = myMeetings.getMeetingIndex(ashift.shiftDate)
                If meetingIndex <> -1 Then
                    If (sp.shiftPlanType = clsshiftplan.shiftPlanTypeEnum.shiftplanType_Release) Or (sp.shiftPlanType = clsshiftplan.shiftPlanTypeEnum.shiftplanType_Final And Not myMeetings.meetings(meetingIndex).isClosed) Then
                        If ashift.getsMeetingIndication Then
                            meetingDisplay = "is invited" & " to meeting: " & myMeetings.meetings(meetingIndex).meetingname
                        End If
                    Else
                        If ashift.getsMeetingIndication Then
                            meetingDisplay = "did" & " attend meeting: " & myMeetings.meetings(meetingIndex).meetingname
                        End If
                    End If
                End If

            Next

            ' A trailing asterisk flags a comment or special occurrence, e.g. "A; B*".
            If hasComment Then
                shiftTextOldPlan &= "*"
            End If

            If agentColIndex <> -1 Then
                ' Errors while writing this cell's format are swallowed by the empty Catch, so the
                ' function still returns True.
                Try
                    If primaryPlan Then
                        If hasWorkedShift Then
                            ' Colors are applied crosswise: the backColor variable becomes the
                            ' cell's fore color and foreColor becomes its back color. That is why
                            ' the rest-hours color chosen above ends up as the background.
                            dgvShiftPlan_Format.setCellForeColor(dayIndex, agentColIndex, backColor)
                            dgvShiftPlan_Format.setCellBackColor(dayIndex, agentColIndex, foreColor)
                            dgvShiftPlan_Format.setCellText(dayIndex, agentColIndex, shiftTextOldPlan)
                            If isDinClockagent Then
                                dgvShiftPlan_Format.setCellTextFontStyle(dayIndex, agentColIndex, FontStyle.Bold)
                            Else
                                dgvShiftPlan_Format.setCellTextFontStyle(dayIndex, agentColIndex, FontStyle.Regular)
                            End If
                        Else
                            dgvShiftPlan_Format.setCellBackColor(dayIndex, agentColIndex, Color.White)
                            dgvShiftPlan_Format.setCellText(dayIndex, agentColIndex, "")
                        End If


                        ' A wish with a "pas de" text shows that text, otherwise its availability
                        ' details. A doctor visit sets its own marker instead of the general wish
                        ' marker.
                        Dim wishIndex As Integer = myCongeList.getAgentWishIndex(agentShifts(0).agentAbbr, agentShifts(0).shiftDate)
                        If wishIndex <> -1 Then
                            If myCongeList.wishes.wish(wishIndex).pasDeOutputString <> "" Then
                                wishDisplay = "pas de " & myCongeList.wishes.wish(wishIndex).pasDeOutputString
                            Else
                                wishDisplay = "Unable: " & myCongeList.wishes.wish(wishIndex).availabilityDetailString
                            End If

                            If myCongeList.wishes.wish(wishIndex).isDoctorVisit Then
                                dgvShiftPlan_Format.setCellWish_doc_Indication(dayIndex, agentColIndex, True)
                            Else
                                dgvShiftPlan_Format.setCellWishIndication(dayIndex, agentColIndex, True)
                            End If
                        End If


                        ' Tooltip sections are separated by blank lines, and the meeting, comment
                        ' and wish sections are added only when they are non-empty.
                        formatDate = formatDate & vbNewLine & vbNewLine & shiftDisplay
                        If meetingDisplay <> "" Then
                            formatDate = formatDate & vbNewLine & vbNewLine & "Meeting:" & vbNewLine & meetingDisplay
                        End If
                        If commentDisplay <> "" Then
                            formatDate = formatDate & vbNewLine & vbNewLine & "Comment:" & vbNewLine & commentDisplay
                        End If
                        If wishDisplay <> "" Then
                            formatDate = formatDate & vbNewLine & vbNewLine & "Wish:" & vbNewLine & wishDisplay
                        End If

                        dgvShiftPlan_Format.setCellToolTipText(dayIndex, agentColIndex, formatDate)
                        ' The tooltip text is measured in Tahoma 10, and the resulting size is
                        ' stored with the cell for the popup; displayRequirementComments uses the
                        ' same font.
                        Using measureFont As New Font("Tahoma", 10)
                            dgvShiftPlan_Format.setCellPopupSize(dayIndex, agentColIndex, TextRenderer.MeasureText(formatDate, measureFont))
                        End Using
                    Else
                        ' The preceding-plan grid gets only text and colors: no tooltip, wish,
                        ' din-clock or rest-time handling.
                        If hasWorkedShift Then
                            dgvLastShiftPlan_Format.setCellForeColor(dayIndex, agentColIndex, backColor)
                            dgvLastShiftPlan_Format.setCellBackColor(dayIndex, agentColIndex, foreColor)
                            dgvLastShiftPlan_Format.setCellText(dayIndex, agentColIndex, shiftTextOldPlan)
                        Else
                            dgvLastShiftPlan_Format.setCellBackColor(dayIndex, agentColIndex, Color.White)
                            dgvLastShiftPlan_Format.setCellText(dayIndex, agentColIndex, "")
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: displayShiftPlan_agentshift" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Draws every agent's cell for one day. For each shift entry it fetches all of that agent's
    ''' shifts on the day and draws them together, so an agent with two entries is drawn once per
    ''' entry, each time from the full list. The return values of the per-agent calls are ignored.
    ''' </summary>
    Public Function displayShiftPlan_agentshifts(ByRef grid As DataGridView, ByRef sp As clsShiftPlan, ByVal dayIndex As Integer, Optional ByVal primaryPlan As Boolean = False) As Boolean
        Dim i As Integer

        Try

            'this one displays shifts for all agents in one day
            Dim dayAgents As clsAgentShiftList = sp.days.days(dayIndex).agentshifts
            With dayAgents
                For i = 0 To .agentshifts.Count - 1
                    Dim agentshifts As List(Of clsAgentShift) = sp.days.days(dayIndex).getUserShifts(dayAgents.agentshifts(i).agentAbbr)
                    displayShiftPlan_agentshift(grid, sp, agentshifts, "", primaryPlan)
                Next

            End With
            displayShiftPlan_agentshifts = True
        Catch ex As Exception
            MyLog.NewError("Function: displayShiftPlan_agentshifts" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            displayShiftPlan_agentshifts = False
        End Try
    End Function

    ''' <summary>
    ''' Builds a title of the form "Shiftplan for the month MM.yyyy (type name, locked, hidden)",
    ''' where the locked and hidden parts appear only when set. The age note reads
    ''' currentlyShownShiftPlan rather than sp, so that field must already be set.
    ''' </summary>
    Public Function displayShiftPlanTitle(ByRef sp As clsShiftPlan) As Boolean
        'just displays the shift plan name
        Dim title As String

        Try
            title = "Shiftplan for "
            title = title & "the month " & sp.validityStart.ToString("MM.yyyy")
            title = title & " (" & sp.shiftPlanTypeName
            If sp.isLocked Then
                title = title & ", locked"
            End If
            If sp.isHidden Then
                title = title & ", hidden"
            End If
            title = title & ")"

            If currentlyShownShiftPlan.validity.Year < 2019 Then
                title = title & " OLD shiftplan just for info. Old agents, extra soldes and warning supervisors MISSING!"
            End If

            frmShiftPlan.lblShiftPlan.Text = title
            ' Both labels are sized to the main grid's width, which createShiftPlanColumns has
            ' already set.
            frmShiftPlan.lblShiftPlan.Width = frmShiftPlan.dgvShiftPlan.Width
            frmShiftPlan.lblNoPrecedingPlan.Width = frmShiftPlan.dgvShiftPlan.Width

            displayShiftPlanTitle = True
        Catch ex As Exception
            MyLog.NewError("Function: displayShiftPlanTitle" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            displayShiftPlanTitle = False
        End Try
    End Function

    Public Function displayShiftPlanMenu(ByRef sp As clsShiftPlan) As Boolean
        Try

            ' The icons and texts reflect currentlyShownShiftPlan, not the sp argument.
            If currentlyShownShiftPlan.isHidden Then
                frmShiftPlan.mnuVisible.Image = My.Resources.invisible
                frmShiftPlan.mnuVisible.Text = "Shift plan is NOT visible"
            Else
                frmShiftPlan.mnuVisible.Image = My.Resources.visible2
                frmShiftPlan.mnuVisible.Text = "Shift plan is visible"
            End If

            If currentlyShownShiftPlan.isLocked Then
                frmShiftPlan.mnuLocked.Image = My.Resources.locked
                frmShiftPlan.mnuLocked.Text = "Shift plan is locked for editing"
            Else
                frmShiftPlan.mnuLocked.Image = My.Resources.unlocked
                frmShiftPlan.mnuLocked.Text = "Shift plan is NOT locked"
            End If

            displayShiftPlanMenu = True
        Catch ex As Exception
            MyLog.NewError("Function: displayShiftPlanMenu" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            displayShiftPlanMenu = False
        End Try
    End Function

    ''' <summary>
    ''' For each agent that has a column, fills or clears that agent's data column depending on item
    ''' i of clbMasterVisibleUsers. This relies on that list being in mysett agent order, as
    ''' displayAgentList fills it.
    ''' </summary>
    Public Function displayShiftPlanAllAgentSoldes(ByRef sp As clsShiftPlan) As Boolean
        Dim i As Integer

        Try
            'display all soldes
            For i = 0 To mysett.agents.agents.Count - 1
                If agentIndex_dgvShiftPlanCol(i) <> -1 Then
                    If frmSelectColumns.clbMasterVisibleUsers.GetItemChecked(i) Then
                        displayShiftPlanAgentSoldes(sp, i)
                    Else
                        displayShiftPlanAgentSoldes(sp, i, True)
                    End If


                End If
            Next

            displayShiftPlanAllAgentSoldes = True
        Catch ex As Exception
            MyLog.NewError("Function:  displayShiftPlanAgentSoldes" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            displayShiftPlanAllAgentSoldes = False
        End Try
    End Function

    Public Function createShiftPlanAgentIntegerList(ByRef sp As clsShiftPlan, Optional ByVal sortByName As Boolean = False) As List(Of Integer)
        ' Delegates to the date overload, using the plan's validity start and end.
        Return createShiftPlanAgentIntegerList(sp.validityStart, sp.validityEnd, sortByName)
    End Function

    Public Function createShiftPlanAgentIntegerList(ByVal startDate As Date, ByVal endDate As Date, Optional ByVal sortByName As Boolean = False) As List(Of Integer)
        Dim i As Integer
        Dim rtn As New List(Of Integer)
        Dim shiftPlanAgentIndex As List(Of clsAgent) = createShiftPlanAgentList(startDate, endDate, sortByName)
        ' Maps each filtered agent back to its position in mySett.agents by abbreviation, keeping
        ' the order from createShiftPlanAgentList; an abbreviation that is not found yields
        ' whatever getAgentIndex returns for it.
        For i = 0 To shiftPlanAgentIndex.Count - 1
            rtn.Add(mySett.agents.getAgentIndex(shiftPlanAgentIndex(i).abbreviation))
        Next

        Return rtn
    End Function

    Public Function createShiftPlanAgentStringList(ByRef sp As clsShiftPlan, Optional ByVal sortByName As Boolean = False) As List(Of String)
        Return createShiftPlanAgentStringList(sp.validityStart, sp.validityEnd, sortByName)
    End Function

    Public Function createShiftPlanAgentStringList(ByVal startDate As Date, ByVal endDate As Date, Optional ByVal sortByName As Boolean = False) As List(Of String)
        Dim i As Integer
        Dim rtn As New List(Of String)
        Dim shiftPlanAgentIndex As List(Of clsAgent) = createShiftPlanAgentList(startDate, endDate, sortByName)
        For i = 0 To shiftPlanAgentIndex.Count - 1
            ' Returns the abbreviations in the same order as createShiftPlanAgentList, sorted by
            ' name when requested.
            rtn.Add(shiftPlanAgentIndex(i).abbreviation)
        Next

        Return rtn
    End Function


    Public Function createShiftPlanAgentList(ByRef sp As clsShiftPlan, Optional ByVal sortByName As Boolean = False) As List(Of clsAgent)
        Return createShiftPlanAgentList(sp.validityStart, sp.validityEnd, sortByName)
    End Function
    ''' <summary>
    ''' creates an agent list for a specific period
    ''' </summary>
    ''' <param name="startDate">the first day of the period</param>
    ''' <param name="endDate">the last day of the period</param>
    ''' <param name="sortByName">true, if the list is sorted alphabetically</param>
    Public Function createShiftPlanAgentList(ByVal startDate As Date, ByVal endDate As Date, Optional ByVal sortByName As Boolean = False) As List(Of clsAgent)
        Dim i, j As Integer
        Dim rtn As New List(Of clsAgent)
        ' Keeps agents that are both active and shown on the plan in the period, in mySett.agents
        ' order.
        For i = 0 To mySett.agents.agents.Count - 1
            If mySett.agents.agents(i).isAgentActive(startDate, endDate) And mySett.agents.agents(i).isAgentShownOnShiftPlan(startDate, endDate) Then
                rtn.Add(mySett.agents.agents(i))
            End If
        Next

        Dim index As Integer = 0
        If rtn.Count > 1 Then
            If sortByName Then

                ' Selection sort by name. Example: names C, A, B give A, C, B after i = 0 and A,
                ' B, C after i = 1. With equal names the first one found stays the minimum.
                For i = 0 To rtn.Count - 1
                    index = i
                    For j = i + 1 To rtn.Count - 1
                        If rtn(j).name < rtn(index).name Then
                            index = j
                        End If
                    Next
                    If index <> i Then
                        ' The swap goes through copy-constructed objects, so swapped entries are
                        ' new clsAgent instances rather than the objects held in mySett.agents;
                        ' entries that are never swapped remain the original objects.
                        Dim tempAgent As New clsAgent(rtn(i))
                        rtn(i) = New clsAgent(rtn(index))
                        rtn(index) = New clsAgent(tempAgent)

                    End If
                Next
            End If


        End If

        Return rtn
    End Function

    ''' <summary>
    ''' Union of agents active and shown in any of the given plans, in mySett.agents order. An agent
    ''' shown only in the second plan is still included, and Contains keeps each abbreviation to a
    ''' single entry.
    ''' </summary>
    Public Function createCurrentShownShiftPlanAgentList(ByRef spList As List(Of clsShiftPlan)) As List(Of String)
        Dim rtn As New List(Of String)
        Dim i, j As Integer
        For i = 0 To mySett.agents.agents.Count - 1
            For j = 0 To spList.Count - 1
                If mySett.agents.agents(i).isAgentActive(spList(j).validityStart, spList(j).validityEnd) And mySett.agents.agents(i).isAgentShownOnShiftPlan(spList(j).validityStart, spList(j).validityEnd) Then
                    If rtn.Contains(mySett.agents.agents(i).abbreviation) = False Then
                        rtn.Add(mySett.agents.agents(i).abbreviation)
                    End If
                End If
            Next
        Next

        Return rtn
    End Function

    Public Function getCurrentShownShiftPlanAgentListIndex(ByVal agentAbbr As String) As Integer
        Dim i As Integer
        ' Linear search of the current column order; it returns the agent's position, or -1 when
        ' the abbreviation has no column.
        For i = 0 To currentShownShiftPlanAgentList.Count - 1
            If currentShownShiftPlanAgentList(i) = agentAbbr Then
                Return i
            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Lays out the main grid's columns and aligns the data, preceding-plan, primes and counter
    ''' grids under it. It expects the four mapping lists to be new and empty, because it only
    ''' appends to them; displayShiftPlan creates them just before calling it.
    ''' </summary>
    Public Function createShiftPlanColumns(ByRef sp As clsShiftPlan) As Boolean
        Dim i, j, width, diffWidth, usedWidth, additionalWidth, remainder, agentsTotalWidth, colWidth As Integer
        Dim tag As Integer

        Try
            width = 1265
            additionalWidth = 0

            With frmShiftPlan
                Dim tmpCol As DataGridViewColumn

                With .dgvShiftPlan

                    'datagridview column settings for (dgvShiftPlan) shift plan
                    .Columns.Clear()
                    'standard display for the first columns
                    tmpCol = .Columns(.Columns.Add("clmWeekday", "Jou"))
                    With tmpCol
                        .Width = 28
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With
                    ' Each non-agent column also gets a -1 entry, so list positions stay equal to
                    ' column indices.
                    dgvShiftPlanCol_agentIndex.Add(-1)

                    tmpCol = .Columns(.Columns.Add("clmDate", "Date"))
                    With tmpCol
                        .Width = 64
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With
                    dgvShiftPlanCol_agentIndex.Add(-1)

                    tmpCol = .Columns(.Columns.Add("clmReqCode", "DT"))
                    With tmpCol
                        .Width = 22
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With
                    dgvShiftPlanCol_agentIndex.Add(-1)

                    ' The first agent column follows weekday, date and day type, so its index is
                    ' 3.
                    dgvShiftPlan_age_ColIndex = .Columns.Count

                    ' The column order comes from the settings for this plan; its length sets the
                    ' number of agent columns in every grid.
                    currentShownShiftPlanAgentList = mysett.getAgentOrderOnShiftPlan_Abbr(sp, True)

                    ' One -1 slot per agent in mysett.agents, so agents without a column on this
                    ' plan stay unmapped.
                    For i = 0 To mysett.agents.agents.Count - 1
                        agentIndex_dgvShiftPlanCol.Add(-1)
                    Next


                    ' standard display for the agent columns
                    For i = 0 To currentShownShiftPlanAgentList.Count - 1
                        ' Keys run clmAgent00, clmAgent01 and so on by position; headers show the
                        ' abbreviation.
                        Dim clmKey As String = "clmAgent" & i.ToString("00")
                        Dim clmText As String = currentShownShiftPlanAgentList(i)

                        Dim agentIndex As Integer = mysett.agents.getAgentIndex(currentShownShiftPlanAgentList(i))
                        Dim tmpColFor As DataGridViewColumn = .Columns(.Columns.Add(clmKey, clmText))
                        dgvShiftPlanCol_agentIndex.Add(agentIndex)
                        ' Records the reverse mapping. If the first shown agent is agent 5 in
                        ' mysett.agents, it lands in column 3 and agentIndex_dgvShiftPlanCol(5)
                        ' becomes 3. An abbreviation unknown to mysett.agents gives an index of
                        ' -1, this assignment throws, and the Catch returns False.
                        agentIndex_dgvShiftPlanCol(agentIndex) = dgvShiftPlanCol_agentIndex.Count - 1
                        With tmpColFor
                            .SortMode = DataGridViewColumnSortMode.NotSortable
                        End With
                    Next

                    ' standard display for second last
                    dgvShiftPlan_sup_ColIndex = .Columns.Add("clmAlertes", "Alertes")
                    dgvShiftPlanCol_agentIndex.Add(-1)
                    With .Columns(dgvShiftPlan_sup_ColIndex)
                        .Width = 42
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    dgvShiftPlan_req_ColIndex = .Columns.Add("clmRequirements", "Checks")
                    dgvShiftPlanCol_agentIndex.Add(-1)
                    With .Columns(dgvShiftPlan_req_ColIndex)
                        .Width = 96
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With

                    ' Width budget: 1265 pixels minus the fixed columns 28 + 64 + 22 + 42 + 96 =
                    ' 252 leaves 1013. With 20 agents, agentWidth is floor(1013 / 20) = 50, the
                    ' agents take 1000, and the remainder of 13 widens Checks from 96 to 109.
                    For Each numC As Integer In {0, 1, 2, dgvShiftPlan_sup_ColIndex, dgvShiftPlan_req_ColIndex}
                        usedWidth += .Columns.Item(numC).Width
                    Next

                    diffWidth = width - usedWidth
                    ' With no agents the division gives infinity, and CInt throws, which ends the
                    ' layout through the Catch.
                    agentWidth = CInt(Math.Floor(diffWidth / currentShownShiftPlanAgentList.Count))
                    agentsTotalWidth = agentWidth * currentShownShiftPlanAgentList.Count
                    remainder = diffWidth - agentsTotalWidth

                    .Width = width + 2

                    ' Columns 3 up to the one before Alertes are the agent columns.
                    For i = 3 To dgvShiftPlan_sup_ColIndex - 1
                        With .Columns(i)
                            .Width = agentWidth
                        End With
                    Next

                    'display for last supervisor:
                    With .Columns.Item(dgvShiftPlan_sup_ColIndex)
                        ' Alertes and Checks are shown only for plans whose validity year is 2019
                        ' or later, matching the old-plan note in displayShiftPlanTitle.
                        .Visible = currentlyShownShiftPlan.validity.Year >= 2019
                    End With

                    With .Columns.Item(dgvShiftPlan_req_ColIndex)
                        .Width += remainder
                        .Visible = currentlyShownShiftPlan.validity.Year >= 2019
                    End With

                    .Width = width

                    ' Sums the widths of every column except Alertes and Checks, because the grids
                    ' below span only the leading and agent columns.
                    For j = 0 To .Columns.Count - 3
                        colWidth = .Columns(j).Width
                        additionalWidth += colWidth
                    Next
                End With

                With .dgvData
                    .Columns.Clear()
                    tmpCol = .Columns(.Columns.Add("clmTitle", "---"))
                    With tmpCol
                        ' The single title column spans the three leading main-grid columns minus
                        ' one pixel, so data column k + 1 sits under main-grid column k + 3.
                        .Width = frmShiftPlan.dgvShiftPlan.Columns(0).Width + frmShiftPlan.dgvShiftPlan.Columns(1).Width + frmShiftPlan.dgvShiftPlan.Columns(2).Width - 1
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With
                    dgvDataCol_agentIndex.Add(-1)

                    For i = 0 To currentShownShiftPlanAgentList.Count - 1
                        agentIndex_dgvDataCol.Add(-1)
                        tag = mysett.agents.getAgentIndex(currentShownShiftPlanAgentList(i))
                        tmpCol = .Columns(.Columns.Add("clmAgent" & tag.ToString("00"), mysett.agents.agents(tag).abbreviation))
                        With tmpCol
                            .Width = agentWidth
                            .SortMode = DataGridViewColumnSortMode.NotSortable

                        End With
                        dgvDataCol_agentIndex.Add(i)
                        agentIndex_dgvDataCol(i) = dgvDataCol_agentIndex.Count - 1
                    Next
                    .Width = additionalWidth + 2
                End With

                With .dgvLastShiftplan
                    .Columns.Clear()
                    'datagridview column settings for the preceding shift plan
                    For j = 0 To frmShiftPlan.dgvShiftPlan.Columns.Count - 3
                        tmpCol = .Columns(.Columns.Add("clmlast" & CStr(j), ""))
                        With tmpCol
                            .Width = frmShiftPlan.dgvShiftPlan.Columns(j).Width
                        End With
                    Next
                    .Width = additionalWidth + 2
                End With

                With .pnlData
                    .Width = additionalWidth + 2
                End With
                With .pnlPrimes
                    .Width = additionalWidth + 2
                End With
                With .pnlShiftCounter
                    .Width = additionalWidth + 2
                End With

                With .dgvPrimes
                    .Columns.Clear()
                    ' The primes grid repeats the data grid's layout: one title column, then one
                    ' column per shown agent at agentWidth.
                    tmpCol = .Columns(.Columns.Add("clmTitle", "---"))
                    With tmpCol
                        .Width = frmShiftPlan.dgvShiftPlan.Columns(0).Width + frmShiftPlan.dgvShiftPlan.Columns(1).Width + frmShiftPlan.dgvShiftPlan.Columns(2).Width - 1
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With
                    dgvDataCol_agentIndex.Add(-1)

                    For i = 0 To currentShownShiftPlanAgentList.Count - 1
                        tag = mysett.agents.getAgentIndex(currentShownShiftPlanAgentList(i))
                        tmpCol = .Columns(.Columns.Add("clmAgent" & tag.ToString("00"), mysett.agents.agents(tag).abbreviation))
                        With tmpCol
                            .Width = agentWidth
                            .SortMode = DataGridViewColumnSortMode.NotSortable
                        End With
                    Next
                    .Width = additionalWidth + 2
                End With

                With .dgvShiftCounter
                    .Columns.Clear()
                    ' The counter grid has the same layout; createShiftStatisticsRows later fills
                    ' its rows only when these columns exist.
                    tmpCol = .Columns(.Columns.Add("clmTitle", "---"))
                    With tmpCol
                        .Width = frmShiftPlan.dgvShiftPlan.Columns(0).Width + frmShiftPlan.dgvShiftPlan.Columns(1).Width + frmShiftPlan.dgvShiftPlan.Columns(2).Width - 1
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                    End With
                    dgvDataCol_agentIndex.Add(-1)

                    For i = 0 To currentShownShiftPlanAgentList.Count - 1
                        tag = mysett.agents.getAgentIndex(currentShownShiftPlanAgentList(i))
                        tmpCol = .Columns(.Columns.Add("clmAgent" & tag.ToString("00"), mysett.agents.agents(tag).abbreviation))
                        With tmpCol
                            .Width = agentWidth
                            .SortMode = DataGridViewColumnSortMode.NotSortable
                        End With
                    Next
                    .Width = additionalWidth + 2
                End With
            End With

            createShiftPlanColumns = True
        Catch ex As Exception
            MyLog.NewError("Function: createShiftPlanColumns" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            createShiftPlanColumns = False
        End Try
    End Function

    ''' <summary>
    ''' Builds one row per day from firstDay to lastDay, which are 1-based day numbers with -1
    ''' meaning the plan's own first or last day, and fills the day/row maps for the main or
    ''' preceding grid. For the main grid it also rebuilds the dgvData and dgvPrimes rows, storing
    ''' their indices in the module fields, and the shift counter rows.
    ''' </summary>
    Public Function createShiftPlanRows(ByRef grid As DataGridView, ByRef sp As clsShiftPlan, Optional ByVal firstDay As Integer = -1, Optional ByVal lastDay As Integer = -1, Optional ByVal primaryPlan As Boolean = False) As Boolean
        Dim i, rHeight, height, otherHeight, width As Integer
        Dim newDate, currentDate As Date
        Dim dayCreationCount, actualRow As Integer
        Dim actualDay As Integer

        Try
            otherHeight = 0
            height = 0

            With grid

                If .ColumnHeadersVisible Then
                    ' The header height counts toward the grid height computed below.
                    otherHeight = .ColumnHeadersHeight
                End If
                .Rows.Clear()
                actualRow = 0

                actualDay = 0

                ' Both dates use the plan's validity year and month, so firstDay and lastDay must
                ' be valid days of that month.
                currentDate = New Date(sp.validity.Year, sp.validity.Month, IIf(firstDay = -1, sp.validityStart.Day, firstDay))
                newDate = New Date(sp.validity.Year, sp.validity.Month, IIf(lastDay = -1, sp.validityEnd.Day, lastDay))
                ' The loop below is inclusive, so days 27 to 31 give a DateDiff of 4 and five loop
                ' passes.
                dayCreationCount = DateDiff(DateInterval.Day, currentDate, newDate)

                For i = 0 To dayCreationCount
                    ' actualDay is the 0-based day index: with firstDay 27, pass i = 0 gives 26.
                    actualDay = i + currentDate.Day - 1
                    If primaryPlan Then
                        gridRowIndexForDay(actualDay) = actualRow
                        dayIndexForRow(actualRow) = actualDay
                    Else
                        gridRowIndexForDayLast(actualDay) = actualRow
                        dayIndexForRowLast(actualRow) = actualDay
                    End If

                    rHeight = actualRow
                    'sundays get an additional separator row
                    Select Case Weekday(sp.days.days(actualDay).validity, vbMonday)
                        Case 1, 2, 3, 4, 5, 6
                            .Rows.Add(1)
                            actualRow += 1
                        Case 7
                            .Rows.Add(2)
                            'sundays have no top line
                            .Rows(.Rows.Count - 1).Height = 2
                            otherHeight += (3)
                            actualRow += 2
                    End Select

                    ' rHeight still holds the index of this day's first row, so the day row
                    ' itself, not the separator, gets the standard height.
                    .Rows(rHeight).Height = shiftPlanMainGridRowHeight
                    otherHeight += shiftPlanMainGridRowHeight

                Next

                rHeight = grid.Rows.Count
                width = grid.Columns.Count
                ' The height is the header height plus 15 per day, 3 per Sunday and 2. A 30-day
                ' month with 4 Sundays and a 20-pixel header gives 20 + 450 + 12 + 2 = 484.
                .Height = otherHeight + 2
                If primaryPlan Then
                    ' The format object is sized to the new row and column counts;
                    ' displayShiftPlan replaces the main grid's one right after this call.
                    dgvShiftPlan_Format = New clsDataGridFormat(.Rows.Count, .Columns.Count)
                Else
                    dgvLastShiftPlan_Format = New clsDataGridFormat(.Rows.Count, .Columns.Count)
                End If

            End With

            If primaryPlan Then
                With frmShiftPlan.dgvData
                    .Rows.Clear()
                    'define primary rows for data display
                    dgvData_Row_TotalHours = .Rows.Add("Total:")
                    dgvData_Row_ExtraHours = .Rows.Add("Extra:")
                    dgvData_Row_StandbyHours = .Rows.Add("Standby:")
                    dgvData_Row_CongePolHours = .Rows.Add("Congé politique:")
                    dgvData_Row_CongeHours = .Rows.Add("Congé:")
                    dgvData_Row_TOTAL = .Rows.Add("TOTAL mensuel:")
                    dgvData_Row_ToDo = .Rows.Add("à faire mensuel:")
                    dgvData_Row_delta = .Rows.Add("Δ Solde:")
                    dgvData_Row_delta_noExtra = .Rows.Add("Δ Solde (no extra):")
                    dgvData_Row_delta_First = .Rows.Add("Δ Solde (yearly):")
                    dgvData_Row_CongeCET = .Rows.Add("Congé CET pris:")
                    ' This label embeds the plan's year as four digits, so the key it is matched
                    ' by changes with the year.
                    dgvData_Row_CongetoCET = .Rows.Add("Congé " & sp.validity.Year.ToString("0000") & " --> CET:")
                    dgvData_Row_ShiftCount = .Rows.Add("Σtournées/jours ouvrables:")
                    dgvData_Row_newConge = .Rows.Add("Congé left (days):")

                    dgvData_Format = New clsDataGridFormat(.Rows.Count, .Columns.Count)

                    For i = 0 To .Rows.Count - 1
                        ' The labels are copied into column 0 of the format, because the display
                        ' reads text from dgvData_Format.
                        dgvData_Format.setCellText(i, 0, .Rows(i).Cells(0).Value)
                    Next

                    dgvData_Format.setFonts(shiftPlanFont)
                    dgvData_Format.hiddenFillColor = frmShiftPlan.pnlData.BackColor

                End With

                With frmShiftPlan.dgvPrimes
                    .Rows.Clear()
                    ' These rows are added in a fixed order that prepareShiftPlanRows and
                    ' displayAgentPrimes address by number, 0 to 14.
                    dgvPrimes_Row_1TSA_real = .Rows.Add("1TSA real")
                    dgvPrimes_Row_1TSA_norm = .Rows.Add("1TSA norm")
                    dgvPrimes_Row_1TSA_delta = .Rows.Add("1TSA delta")
                    dgvPrimes_Row_1TDI_real = .Rows.Add("1TDI real")
                    dgvPrimes_Row_1TDI_norm = .Rows.Add("1TDI norm")
                    dgvPrimes_Row_1TDI_delta = .Rows.Add("1TDI delta")
                    dgvPrimes_Row_1TNU_real = .Rows.Add("1TNU real")
                    dgvPrimes_Row_1TNU_norm = .Rows.Add("1TNU norm")
                    dgvPrimes_Row_1TNU_delta = .Rows.Add("1TNU delta")
                    dgvPrimes_Row_1TFE_real = .Rows.Add("1TFE real")
                    dgvPrimes_Row_1TFE_norm = .Rows.Add("1TFE norm")
                    dgvPrimes_Row_1TFE_delta = .Rows.Add("1TFE delta")
                    dgvPrimes_Row_TOTAL_real = .Rows.Add("TOTAL real")
                    dgvPrimes_Row_TOTAL_norm = .Rows.Add("TOTAL norm")
                    dgvPrimes_Row_TOTAL_delta = .Rows.Add("TOTAL delta")
                End With

                ' Rebuilds the counter rows now that the counter grid's columns exist.
                createShiftStatisticsRows()

            End If

            createShiftPlanRows = True
        Catch ex As Exception
            MyLog.NewError("Function: createShiftPlanColumns" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            createShiftPlanRows = False
        End Try
    End Function
    ''' <summary>
    ''' prepares the rows of a shift plan: font colors, first column
    ''' </summary>
    ''' <param name="grid">the grid that displays the shift plan</param>
    ''' <param name="sp">the whole shift plan with all days and agents</param>
    Public Function prepareShiftPlanRows(ByRef grid As DataGridView, ByRef sp As clsShiftPlan, _
                                    Optional ByVal firstDay As Integer = -1, _
                                    Optional ByVal lastDay As Integer = -1, _
                                    Optional ByVal primaryPlan As Boolean = False) As Boolean
        Dim i, rHeight, height, otherHeight, width As Integer
        Dim backColor As Color
        Dim row As Integer
        Dim foreColor As Color

        Dim j As Integer
        Dim dayOfWeekIndex As Integer
        Dim actualDay As Integer
        Dim startDayID As Integer
        Dim lastDayID As Integer

        Try
            otherHeight = 0
            height = 0

            'first clear backcolors!

            With grid
                ' Separator rows, whose row-to-day slot is -1, are painted gray across all columns
                ' first; day rows are colored below.
                For i = 0 To .Rows.Count - 1
                    If primaryPlan Then
                        If dayIndexForRow(i) = -1 Then
                            For j = 0 To .Columns.Count - 1
                                dgvShiftPlan_Format.setCellBackColor(i, j, Color.Gray)
                            Next
                        End If
                    Else
                        If dayIndexForRowLast(i) = -1 Then
                            For j = 0 To .Columns.Count - 1
                                dgvLastShiftPlan_Format.setCellBackColor(i, j, Color.Gray)
                            Next
                        End If
                    End If
                Next

                ' firstDay and lastDay are 1-based, so day 27 becomes index 26; -1 covers the
                ' plan's first through last day.
                startDayID = IIf(firstDay = -1, 0, firstDay - 1)
                lastDayID = IIf(lastDay = -1, sp.days.days.Count - 1, lastDay - 1)

                For actualDay = startDayID To lastDayID

                    ' Weekday with vbMonday yields 1 for Monday through 7 for Sunday, so
                    ' WeekDay_Str(dayOfWeekIndex - 1) gives "Dim" for a Sunday.
                    dayOfWeekIndex = Weekday(sp.days.days(actualDay).validity, vbMonday)
                    If primaryPlan Then
                        'get the row in the datagridview for the day
                        row = gridRowIndexForDay(actualDay)
                        'write data for the most left columns:
                        dgvShiftPlan_Format.setCellText(row, 0, Left(WeekDay_Str(dayOfWeekIndex - 1), 3))
                        dgvShiftPlan_Format.setCellText(row, 1, sp.days.days(actualDay).validity.ToString("dd.MM.yyyy"))

                        ' The day-type tooltip is set directly on the grid cell, while the letter
                        ' goes into the format object. Saturdays and ordinary workdays both show
                        ' "W".
                        Dim dayTypeIndication As DataGridViewCell = .Rows(row).Cells(2)
                        Select Case sp.days.days(actualDay).daytype
                            Case clsShiftPlanDay.dayTypeEnum.dayType_Workday
                                dgvShiftPlan_Format.setCellText(row, 2, "W")
                                dayTypeIndication.ToolTipText = "Workday"
                            Case clsShiftPlanDay.dayTypeEnum.dayType_Saturday
                                dgvShiftPlan_Format.setCellText(row, 2, "W")
                                dayTypeIndication.ToolTipText = "Workday (Saturday)"
                            Case clsShiftPlanDay.dayTypeEnum.dayType_Sunday
                                dgvShiftPlan_Format.setCellText(row, 2, "S")
                                dayTypeIndication.ToolTipText = "Sunday"
                            Case clsShiftPlanDay.dayTypeEnum.dayType_Freeday
                                dgvShiftPlan_Format.setCellText(row, 2, "F")
                                dayTypeIndication.ToolTipText = "Freeday"
                            Case clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf
                                dgvShiftPlan_Format.setCellText(row, 2, "H")
                                dayTypeIndication.ToolTipText = "Half Freeday"
                        End Select

                    Else
                        row = gridRowIndexForDayLast(actualDay)

                        'write data for the most left columns:
                        dgvLastShiftPlan_Format.setCellText(row, 0, Left(WeekDay_Str(dayOfWeekIndex - 1), 3))
                        dgvLastShiftPlan_Format.setCellText(row, 1, sp.days.days(actualDay).validity.ToString("dd.MM.yyyy"))

                        Dim dayTypeIndication As DataGridViewCell = .Rows(row).Cells(2)
                        Select Case sp.days.days(actualDay).daytype
                            Case clsShiftPlanDay.dayTypeEnum.dayType_Workday
                                dgvLastShiftPlan_Format.setCellText(row, 2, "W")
                                dayTypeIndication.ToolTipText = "Workday"
                            Case clsShiftPlanDay.dayTypeEnum.dayType_Saturday
                                dgvLastShiftPlan_Format.setCellText(row, 2, "W")
                                dayTypeIndication.ToolTipText = "Workday (Saturday)"
                            Case clsShiftPlanDay.dayTypeEnum.dayType_Sunday
                                dgvLastShiftPlan_Format.setCellText(row, 2, "S")
                                dayTypeIndication.ToolTipText = "Sunday"
                            Case clsShiftPlanDay.dayTypeEnum.dayType_Freeday
                                dgvLastShiftPlan_Format.setCellText(row, 2, "F")
                                dayTypeIndication.ToolTipText = "Freeday"
                            Case clsShiftPlanDay.dayTypeEnum.dayType_FreeDayHalf
                                dgvLastShiftPlan_Format.setCellText(row, 2, "H")
                                dayTypeIndication.ToolTipText = "Half Freeday"
                        End Select
                    End If

                    ' Color priority: free day first, then Sunday or Saturday day types, then
                    ' dates inside a holiday period, then ordinary workdays. The colors come from
                    ' the settings by key.
                    If sp.days.days(actualDay).daytype = clsShiftPlanDay.dayTypeEnum.dayType_Freeday Then
                        mysett.generalsettings.colors.getColors("con_freeday", foreColor, backColor)

                    ElseIf (sp.days.days(actualDay).daytype = clsShiftPlanDay.dayTypeEnum.dayType_Sunday) Or (sp.days.days(actualDay).daytype = clsShiftPlanDay.dayTypeEnum.dayType_Saturday) Then
                        mysett.generalsettings.colors.getColors("con_weekend", foreColor, backColor)

                    ElseIf myVakanzen.isDateInHoliday(sp.days.days(actualDay).validity) Then
                        mysett.generalsettings.colors.getColors("con_holiday", foreColor, backColor)

                    Else
                        mysett.generalsettings.colors.getColors("con_workday", foreColor, backColor)

                    End If

                    ' Only the three leading columns get day colors; agent cells are colored by
                    ' the shift display routines.
                    If primaryPlan Then
                        'now write formatting to the cells
                        'for primary dgv row
                        For j = 0 To 2
                            dgvShiftPlan_Format.setCellForeColor(row, j, foreColor)
                            dgvShiftPlan_Format.setCellBackColor(row, j, backColor)
                        Next
                    Else
                        For j = 0 To 2
                            dgvLastShiftPlan_Format.setCellForeColor(row, j, foreColor)
                            dgvLastShiftPlan_Format.setCellBackColor(row, j, backColor)
                        Next
                    End If

                    ' Lets the UI process pending messages after each day; displayShiftPlan keeps
                    ' frmShiftPlan.dataLoading True for the whole run.
                    Application.DoEvents()
                Next

            End With

            If primaryPlan Then
                With frmShiftPlan.dgvData
                    Dim defaultBackcolor As Color
                    Dim s As Integer
                    For s = 0 To .Rows.Count - 1
                        ' Each data row gets the standard height, the title color in column 0, and
                        ' centered text in every column.
                        .Rows(s).Height = shiftPlanDataGridRowHeight
                        mysett.generalsettings.colors.getColors("shi_calc_title", Nothing, defaultBackcolor)
                        Dim f As Integer
                        dgvData_Format.setCellBackColor(s, 0, defaultBackcolor)

                        For f = 0 To .Columns.Count - 1
                            dgvData_Format.setCellTextAlignment(s, f, HorizontalAlignment.Center)
                        Next
                    Next


                    ' Agent columns start at 1. The new-congé row gets the configured congé
                    ' colors, and the four delta and CET rows get a fixed tint.
                    For s = 1 To frmShiftPlan.dgvData.Columns.Count - 1
                        Dim tc As Color = Nothing
                        Dim bc As Color = Nothing
                        mysett.generalsettings.colors.getColors("shi_calc_conge", tc, bc)

                        With .Rows(dgvData_Row_newConge)
                            mysett.generalsettings.colors.getColors("shi_calc_conge", tc, bc)

                        End With

                        dgvData_Format.setCellForeColor(dgvData_Row_newConge, s, tc)
                        dgvData_Format.setCellBackColor(dgvData_Row_newConge, s, bc)

                        dgvData_Format.setCellBackColor(dgvData_Row_delta, s, Color.FromArgb(233, 201, 251))
                        dgvData_Format.setCellBackColor(dgvData_Row_delta_noExtra, s, Color.FromArgb(233, 201, 251))
                        dgvData_Format.setCellBackColor(dgvData_Row_CongeCET, s, Color.FromArgb(233, 201, 251))
                        dgvData_Format.setCellBackColor(dgvData_Row_CongetoCET, s, Color.FromArgb(233, 201, 251))
                    Next

                    ' Decides which data rows are visible and sizes dgvData to them.
                    updateSelectColumns(frmShiftPlan.dgvData)

                End With

                With frmShiftPlan.dgvPrimes
                    height = 0
                    ' After redoPrimesGrid, every primes row gets the standard height and the grid
                    ' is sized to the sum plus 3.
                    frmShiftPlan.redoPrimesGrid(True, True, True)
                    For i = 0 To .Rows.Count - 1
                        .Rows(i).Height = shiftPlanDataGridRowHeight
                        height = height + shiftPlanDataGridRowHeight
                    Next
                    .Height = height + 3
                End With
                With frmShiftPlan.pnlData
                    ' Each panel's height is its grid's top plus the grid's height, so it ends at
                    ' the grid's bottom edge.
                    .Height = frmShiftPlan.dgvData.Top + frmShiftPlan.dgvData.Height
                End With
                With frmShiftPlan.pnlPrimes
                    .Height = frmShiftPlan.dgvPrimes.Top + frmShiftPlan.dgvPrimes.Height
                End With

                With frmShiftPlan.dgvShiftCounter
                    height = 0
                    For i = 0 To .Rows.Count - 1
                        .Rows(i).Height = shiftPlanDataGridRowHeight
                        height = height + shiftPlanDataGridRowHeight
                    Next
                    .Height = height + 3
                End With
                With frmShiftPlan.pnlShiftCounter
                    .Height = frmShiftPlan.dgvShiftCounter.Top + frmShiftPlan.dgvShiftCounter.Height
                End With

                'change color of rows
                With frmShiftPlan.dgvPrimes
                    ' Shading follows the row order from createShiftPlanRows: 1TSA and 1TNU rows
                    ' are light, 1TDI and 1TFE rows darker, and the three TOTAL rows darkest.
                    For Each R As Integer In {0, 1, 2, 6, 7, 8}
                        For c As Integer = 0 To .Rows.Item(R).Cells.Count - 1
                            .Rows.Item(R).Cells(c).Style.BackColor = Color.FromArgb(230, 230, 230)
                        Next
                    Next
                    For Each R As Integer In {3, 4, 5, 9, 10, 11}
                        For c As Integer = 0 To .Rows.Item(R).Cells.Count - 1
                            .Rows.Item(R).Cells(c).Style.BackColor = Color.FromArgb(210, 210, 210)
                        Next
                    Next
                    For Each R As Integer In {12, 13, 14}
                        For c As Integer = 0 To .Rows.Item(R).Cells.Count - 1
                            .Rows.Item(R).Cells(c).Style.BackColor = Color.FromArgb(180, 180, 180)
                        Next
                    Next

                End With
            End If

            prepareShiftPlanRows = True
        Catch ex As Exception
            MyLog.NewError("Function: prepareShiftPlanColumns" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            prepareShiftPlanRows = False
        End Try
    End Function

    ''' <summary>
    ''' Computes per-row visibility for dgvData, mirrors it into the row chooser on
    ''' frmSelectColumns, and sizes the grid to the visible rows.
    ''' </summary>
    Private Sub updateSelectColumns(ByRef grid As DataGridView)
        Dim i, j As Integer
        Dim vHeight As Integer = 3
        Dim congeDays As Integer
        Dim ccCost As Boolean

        ' The list is created once, with one entry per row at first use; later calls overwrite the
        ' entries, so the row count must not change afterwards.
        If IsNothing(dataRowsVisible) Then
            'fill row information:
            dataRowsVisible = New List(Of Boolean)
            For j = 0 To grid.Rows.Count - 1
                dataRowsVisible.Add(True)
            Next
        End If

        'Update rows depending on user
        For j = 0 To grid.Rows.Count - 1
            ' A row is shown only when the logged-in agent's agentVisibileRows contains its label
            ' text; with no login (loginIndex -1) every row starts hidden.
            Dim rowName As String = grid.Rows(j).Cells(0).Value.ToString

            Dim show As Boolean = False
            If loginIndex > -1 Then
                If mySett.agents.agents(loginIndex).agentVisibileRows.Contains(rowName) Then
                    show = True
                End If
            End If
            dataRowsVisible(j) = show
        Next

        congeDays = getCC_CongeDays(currentlyShownShiftPlan.validity.Year, currentlyShownShiftPlan.validity.Month)
        ccCost = currentlyShownShiftPlan.validity.Year < 2019
        ' The congé-to-CET row is shown only for December plans, whatever the agent's own choice.
        dataRowsVisible(dgvData_Row_CongetoCET) = currentlyShownShiftPlan.validity.Month = 12
        ' For plans before 2019 the CET, extra, standby, delta and new-congé rows are hidden as
        ' well.
        If ccCost Then
            dataRowsVisible(dgvData_Row_CongeCET) = False
            dataRowsVisible(dgvData_Row_CongetoCET) = False
            dataRowsVisible(dgvData_Row_ExtraHours) = False
            dataRowsVisible(dgvData_Row_StandbyHours) = False
            dataRowsVisible(dgvData_Row_delta) = False
            dataRowsVisible(dgvData_Row_delta_noExtra) = False
            dataRowsVisible(dgvData_Row_newConge) = False
        End If

        'display all items in the the select column choice menu

        frmSelectColumns.dataLoading = True
        ' Refills the row chooser with each label checked as computed and shows or hides the
        ' matching grid row; dataLoading is True throughout the refill.
        frmSelectColumns.clbDisplayRows.Items.Clear()
        For i = 0 To grid.Rows.Count - 1

            frmSelectColumns.clbDisplayRows.Items.Add(grid.Rows(i).Cells(0).Value.ToString, dataRowsVisible(i))
            grid.Rows(i).Visible = dataRowsVisible(i)

            If dataRowsVisible(i) Then
                vHeight = vHeight + shiftPlanDataGridRowHeight
            End If
        Next
        frmSelectColumns.dataLoading = False
        ' The height is 3 plus 16 per visible row; 9 visible rows give 147.
        frmShiftPlan.dgvData.Height = vHeight

        frmSelectColumns.recheckRowDisplay()
    End Sub

    Private Sub resetBackgrounds()
        Dim startDate As Date = currentlyShownCompleteShiftPlan.validityStart
        Dim actualRow As Integer = 10
        Dim i As Integer
        For i = 0 To DateDiff(DateInterval.Day, currentlyShownCompleteShiftPlan.validityStart, currentlyShownCompleteShiftPlan.validityEnd)
            If startDate.DayOfWeek = DayOfWeek.Sunday Then
                actualRow = actualRow + 2
            Else
                actualRow = actualRow + 1
            End If
            startDate = DateAdd(DateInterval.Day, 1, startDate)
        Next
    End Sub
    ''' <summary>
    ''' this function prepares the shift plan screens (main, pre) for display
    ''' The shift information is NOT loaded into the frmShiftPlan datagridView!
    ''' </summary>
    Public Function displayShiftPlan(ByRef sp As clsShiftPlan) As Boolean
        Dim i, numberOfDays As Integer
        Dim st As Stopwatch

        Try
            st = New Stopwatch
            st.Start()
            frmShiftPlan.dataLoading = True
            ' numberOfDays is the day count minus one, e.g. 30 for a 31-day month, so the day map
            ' gets 31 slots, 0 to 30.
            numberOfDays = DateDiff(DateInterval.Day, sp.validityStart, sp.validityEnd)
            ReDim gridRowIndexForDay(numberOfDays)
            ' One slot per grid row: every day takes a row and each Sunday adds a separator row.
            ' For a 31-day month numberOfDays is 30, so the upper bound is 30 + (30 \ 7) + 1 = 35,
            ' which gives 36 rows: 31 days plus 5 Sundays.
            ReDim dayIndexForRow(numberOfDays + (numberOfDays \ 7) + 1)
            ' Every slot starts at -1, so days and rows that createShiftPlanRows does not touch
            ' read as unmapped.
            For i = 0 To gridRowIndexForDay.GetUpperBound(0)
                gridRowIndexForDay(i) = -1
            Next

            For i = 0 To dayIndexForRow.GetUpperBound(0)
                dayIndexForRow(i) = -1
            Next

            If Not IsNothing(currentlyShownLastShiftPlan) Then
                Dim numberOfDaysLast As Integer = DateDiff(DateInterval.Day, currentlyShownLastShiftPlan.validityStart, currentlyShownLastShiftPlan.validityEnd)
                ReDim gridRowIndexForDayLast(numberOfDaysLast)
                ' For a 31-day preceding month the upper bounds are 30 for days and 30 + 4 + 1 =
                ' 35 for rows, although only its last five days are laid out.
                ReDim dayIndexForRowLast(numberOfDaysLast + ((numberOfDaysLast - 1) \ 7) + 1)
                For i = 0 To gridRowIndexForDayLast.GetUpperBound(0)
                    gridRowIndexForDayLast(i) = -1
                Next

                For i = 0 To dayIndexForRowLast.GetUpperBound(0)
                    dayIndexForRowLast(i) = -1
                Next

            End If
            Dim firstRow As Integer = 0

            'prepare source lists for shift plan grid
            dgvShiftPlanCol_agentIndex = New List(Of Integer)
            ' New empty lists are needed because createShiftPlanColumns only appends; reusing old
            ' lists would shift every index.
            dgvDataCol_agentIndex = New List(Of Integer)
            agentIndex_dgvShiftPlanCol = New List(Of Integer)
            agentIndex_dgvDataCol = New List(Of Integer)

            displayShiftPlanMenu(sp)
            ' Columns must exist before rows, because createShiftPlanRows sizes its format objects
            ' from the column count.
            createShiftPlanColumns(sp)

            With frmShiftPlan

                createShiftPlanRows(.dgvShiftPlan, sp,,, True)

                'fill shiftplan data grid format
                dgvShiftPlan_Format = New clsDataGridFormat(.dgvShiftPlan.RowCount, .dgvShiftPlan.ColumnCount)
                dgvShiftPlan_Format.setBackColors(Color.White)
                dgvShiftPlan_Format.setToolTipBackColors(Color.FromArgb(&HE0, &HE0, &HE0))
                dgvShiftPlan_Format.setFonts(New Font("Tahoma", 8))
                dgvShiftPlan_Format.setAlignments(HorizontalAlignment.Center)

                prepareShiftPlanRows(.dgvShiftPlan, sp,,, True)

            End With

            If Not IsNothing(currentlyShownLastShiftPlan) Then
                With frmShiftPlan
                    ' Lays out only the last five days of the preceding plan: for a 31-day month,
                    ' days 27 to 31.
                    createShiftPlanRows(.dgvLastShiftplan, currentlyShownLastShiftPlan, currentlyShownLastShiftPlan.validityEnd.Day - 4, currentlyShownLastShiftPlan.validityEnd.Day)
                    prepareShiftPlanRows(.dgvLastShiftplan, currentlyShownLastShiftPlan, currentlyShownLastShiftPlan.validityEnd.Day - 4, currentlyShownLastShiftPlan.validityEnd.Day)
                    ' The same five days as 0-based indices, 26 to 30 in that example; primaryPlan
                    ' is left False, so they go to the preceding-plan grid.
                    For i = currentlyShownLastShiftPlan.validityEnd.Day - 5 To currentlyShownLastShiftPlan.validityEnd.Day - 1
                        displayShiftPlan_agentshifts(.dgvLastShiftplan, currentlyShownLastShiftPlan, i)
                    Next
                End With

            End If

            displayShiftPlanTitle(sp)


            ' Shifts and warning supervisors are drawn day by day, balances once all days are
            ' drawn, and requirement checks last.
            For i = 0 To sp.days.days.Count - 1
                With frmShiftPlan
                    displayShiftPlan_agentshifts(.dgvShiftPlan, sp, i, True)
                End With
                displayWarningSupervisors(sp, i)
            Next

            displayShiftPlanAllAgentSoldes(sp)

            For i = 0 To sp.days.days.Count - 1
                displayRequirementComments(sp, i)
            Next

            ' When there is no preceding plan, the label replaces the preview grid, but only if
            ' displayLastShiftPlan is set.
            If IsNothing(currentlyShownLastShiftPlan) Then
                If displayLastShiftPlan Then frmShiftPlan.lblNoPrecedingPlan.Visible = True
                frmShiftPlan.dgvLastShiftplan.Visible = False
            Else
                frmShiftPlan.lblNoPrecedingPlan.Visible = False
                If displayLastShiftPlan Then frmShiftPlan.dgvLastShiftplan.Visible = True
            End If

            frmShiftPlan.dgvShiftPlan.Visible = True

            ' Each lower panel needs a logged-in agent and its own display setting.
            frmShiftPlan.pnlData.Visible = Not (loginIndex = -1) And displayAgentHours
            frmShiftPlan.pnlPrimes.Visible = Not (loginIndex = -1) And displayPrimes
            frmShiftPlan.pnlShiftCounter.Visible = Not (loginIndex = -1) And displayShiftCounter

            st.Stop()
            st = Nothing
            frmShiftPlan.dataLoading = False
            ' Loading is flagged off before both grids are invalidated so they repaint from the
            ' freshly filled formats.
            frmShiftPlan.dgvShiftPlan.Invalidate()
            frmShiftPlan.dgvLastShiftplan.Invalidate()

            displayShiftPlan = True
        Catch ex As Exception
            MyLog.NewError("Function: displayShiftPlan" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            displayShiftPlan = False
        End Try
    End Function

    Public Function displaAllRequirementComments(ByRef sp As clsShiftPlan) As Boolean
        Dim i As Integer

        Try
            ' Re-checks the requirements for every day of the plan; the per-day results are not
            ' checked.
            For i = 0 To sp.days.days.Count - 1
                displayRequirementComments(sp, i)
            Next
            displaAllRequirementComments = True
        Catch ex As Exception
            MyLog.NewError("Function: displayAllRequirementComments" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            displaAllRequirementComments = False
        End Try
    End Function

    ''' <summary>
    ''' Checks one day against its daily requirement code and writes a short verdict, colors and a
    ''' tooltip into the Checks cell. It first flags unknown shifts, shifts not possible for the
    ''' office or weekday, and agents not allowed in restricted offices, then subtracts the counted
    ''' shifts from the required amounts. The tooltip and most verdicts are written only when the
    ''' requirement code is found.
    ''' </summary>
    Public Function displayRequirementComments(ByRef sp As clsShiftPlan, ByVal dayIndex As Integer) As Boolean
        'this checks if the requirements in the requirement column are met or not
        '    but it doesn't check the quality requirements
        Dim dayStr As String
        Dim officetypeIndex As Integer
        Dim shifttypeIndex As Integer
        Dim possibleShiftIndex As Integer
        Dim dayTypeIndex As Integer
        Dim gridRow As Integer
        Dim rowSOLL As String
        Dim colSOLL As String
        Dim requirementKey As String
        Dim requirementIndex As Integer

        Dim dispSuffix As Integer

        Dim requirementD As clsDailyRequirements
        Dim personalRequirementD As clsDailyRequirement
        Dim positionIndex As Integer
        Dim userIndex As Integer
        Dim shiftDate As Date
        Dim isDinClockagent As Boolean
        Dim isMal As Boolean
        Dim officetype As String
        Dim shifttype As String
        Dim i, j As Integer
        Dim fnc As Integer

        Dim missingWarningSupervisor As Boolean
        Dim wonDTP As Boolean
        Dim tooMuchDTP As Boolean
        Dim tooMuchShifts As Boolean
        Dim tooLittleDTP As Boolean
        Dim agentNotAllowed As Boolean

        Dim missingShiftDisplay As String
        Dim agentNotAllowedString As String
        Dim unknownShiftString As String
        Dim tooMuchDTPString As String

        Try
            dispSuffix = 0
            missingWarningSupervisor = False
            agentNotAllowed = False
            tooMuchDTP = False
            wonDTP = False
            missingShiftDisplay = ""
            tooMuchShifts = False
            agentNotAllowedString = ""
            tooMuchDTPString = ""
            tooLittleDTP = False
            unknownShiftString = ""

            ' Day index -1 and days without a grid row return False with nothing written.
            If dayIndex = -1 Then
                Return False
            End If

            gridRow = gridRowIndexForDay(dayIndex)
            If gridRow = -1 Then
                Return False
            End If


            ' The missing warning supervisor check applies only when whoami matches the tested
            ' value.
            If whoami = "MET" AndAlso sp.days.days(dayIndex).warningsupervisors.warningSupervisor.Count = 0 Then
                missingWarningSupervisor = True
            End If

            Dim da As clsAgentShiftList = sp.days.days(dayIndex).agentshifts
            'first, get the agent shifts and check if they are allowed

            For i = 0 To da.agentshifts.Count - 1
                If da.agentshifts(i).unknownShift = "" Then
                    userIndex = mysett.agents.getAgentIndex(da.agentshifts(i).agentAbbr)
                    officetypeIndex = mysett.officetypes.getOfficeTypeIndex(da.agentshifts(i).officetype)
                    shifttypeIndex = mysett.shifttypes.getShiftTypeIndex(da.agentshifts(i).shifttype)
                    ' A restricted office needs the agent assigned to it on that date; otherwise
                    ' the shift is listed under unavailable shifts.
                    If mysett.officetypes.officetype(officetypeIndex).isRestricted AndAlso Not mysett.agents.agents(userIndex).isAgentInOffice(da.agentshifts(i).shiftDate, da.agentshifts(i).shiftDate, da.agentshifts(i).officetype) Then
                        agentNotAllowed = True
                        agentNotAllowedString = agentNotAllowedString & _
                            "Agent " & _
                            mysett.agents.agents(userIndex).getFullName & _
                            " cannot work: " & _
                            mysett.officetypes.officetype(officetypeIndex).name & _
                            ", " & mysett.shifttypes.shifttype(shifttypeIndex).name & vbNewLine

                    End If
                    possibleShiftIndex = mysett.officetypes.officetype(officetypeIndex).possibleShiftTypes.getPossibleShiftIndex(da.agentshifts(i).shifttype)
                    ' A shift type not possible for its office is flagged like an unknown shift. A
                    ' possible type on a date it is not allowed for is listed with its weekday.
                    If possibleShiftIndex = -1 Then
                        tooLittleDTP = True
                    Else
                        If Not mysett.officetypes.officetype(officetypeIndex).possibleShiftTypes.possibleShiftTypes(possibleShiftIndex).isDatePossible(da.agentshifts(i).shiftDate) Then
                            tooMuchDTP = True
                            ' DayOfWeek runs from Sunday 0 to Saturday 6, so subtracting 1 and
                            ' mapping -1 to 6 gives Monday 0 through Sunday 6 for WeekDay_Str.
                            dayTypeIndex = da.agentshifts(i).shiftDate.DayOfWeek - 1
                            If dayTypeIndex = -1 Then dayTypeIndex = 6
                            tooMuchDTPString = tooMuchDTPString & _
                                "Weekday " & WeekDay_Str(dayTypeIndex) & _
                                " cannot have: " & _
                                mysett.officetypes.officetype(officetypeIndex).name & _
                                ", " & mysett.shifttypes.shifttype(shifttypeIndex).name & vbNewLine
                        End If
                    End If
                Else
                    tooLittleDTP = True
                    ' Unknown shifts are listed as "dd.MM.yyyy, abbreviation: text", one per line.
                    unknownShiftString = unknownShiftString & da.agentshifts(i).shiftDate.ToString("dd.MM.yyyy") & ", " & da.agentshifts(i).agentAbbr & ": " & da.agentshifts(i).unknownShift & vbNewLine
                End If
            Next

            dayStr = ""
            'dayStr collects the messages of all checks

            requirementKey = sp.days.days(dayIndex).dailyRequirements_Code
            requirementIndex = mysett.dailyrequirements.getDailyRequirementsIndex(requirementKey)

            ' Without a matching requirement code the tooltip is not written, dispSuffix stays 0,
            ' and the cell shows "OK" even if the flags above were set.
            If requirementIndex <> -1 Then
                ' The amounts are decremented on a new clsDailyRequirements built from the stored
                ' one.
                requirementD = New clsDailyRequirements(mysett.dailyrequirements.dailyrequirements(requirementIndex))

                For j = 0 To sp.days.days(dayIndex).agentshifts.agentshifts.Count - 1
                    officetype = sp.days.days(dayIndex).agentshifts.agentshifts(j).officetype
                    shifttype = sp.days.days(dayIndex).agentshifts.agentshifts(j).shifttype

                    isMal = sp.days.days(dayIndex).agentshifts.agentshifts(j).isMal
                    userIndex = mysett.agents.getAgentIndex(sp.days.days(dayIndex).agentshifts.agentshifts(j).agentAbbr)

                    shiftDate = DateAdd(DateInterval.Day, dayIndex, sp.validityStart)
                    ' isDinClockagent here holds the shift's isTrainee flag; sick (isMal) and
                    ' trainee shifts do not count toward requirements.
                    isDinClockagent = sp.days.days(dayIndex).agentshifts.agentshifts(j).isTrainee
                    If Not isMal And Not isDinClockagent Then
                        ' Each counted shift lowers every requirement with an option matching its
                        ' office and shift type. For a requirement of 2 with options A(x) or B(y),
                        ' shifts A(x) and B(y) leave 0 (met), one shift leaves 1 (missing), and
                        ' three leave -1 (too many).
                        For fnc = 0 To requirementD.requirement.Count - 1
                            Dim r As clsDailyRequirement = requirementD.requirement.Item(fnc)
                            For i = 0 To r.requirementoption.Count - 1
                                If officetype = r.requirementoption(i).officetype And shifttype = r.requirementoption(i).shifttype Then
                                    personalRequirementD = r
                                    personalRequirementD.amount = personalRequirementD.amount - 1
                                End If
                            Next
                            r = Nothing
                        Next
                    End If
                Next

                rowSOLL = ""
                colSOLL = ""

                'calculation requirement string
                With requirementD
                    For positionIndex = 0 To requirementD.requirement.Count - 1
                        Dim requirement As clsDailyRequirement = requirementD.requirement(positionIndex)
                        'first check for too much dtps, means negative requirements:
                        If requirement.amount < 0 Then
                            tooMuchShifts = True

                            For i = 0 To requirement.requirementoption.Count - 1
                                If i > 0 Then
                                    colSOLL = colSOLL & " or "
                                Else
                                    colSOLL = colSOLL & "- "
                                End If
                                colSOLL = colSOLL & requirement.requirementoption(i).officetype & "(" & requirement.requirementoption(i).shifttype & ")"
                            Next
                            colSOLL = colSOLL & vbNewLine
                        End If
                        ' A positive amount means missing shifts: the options go to the tooltip,
                        ' and the short display of the first known option goes to the cell text.
                        If requirement.amount > 0 Then
                            wonDTP = True

                            If requirement.requirementoption.Count > 0 Then
                                Dim requirementOfficeIndex As Integer = mysett.officetypes.getOfficeTypeIndex(requirement.requirementoption(0).officetype)
                                If requirementOfficeIndex <> -1 Then
                                    missingShiftDisplay = missingShiftDisplay & modfunctions.getShiftDisplay(mysett.officetypes, requirementOfficeIndex, requirement.requirementoption(0).shifttype, False) & " "
                                End If
                            End If

                            For i = 0 To requirement.requirementoption.Count - 1
                                If i > 0 Then
                                    rowSOLL = rowSOLL & " or "
                                Else
                                    rowSOLL = rowSOLL & "- "
                                End If

                                rowSOLL = rowSOLL & requirement.requirementoption(i).officetype & " (" & requirement.requirementoption(i).shifttype & ")"

                            Next
                            rowSOLL = rowSOLL & vbNewLine
                        End If
                        requirement = Nothing
                    Next
                End With

                ' Later checks override earlier ones, so the verdict priority is missing or
                ' unknown shifts (5), then agent not allowed (4), too many shifts (3), shift not
                ' allowed on the date (2), and missing warning supervisor (1). For example, a
                ' missing supervisor together with too many shifts shows "Shifts".
                dispSuffix = 0
                If missingWarningSupervisor Then
                    dispSuffix = 1
                End If
                If tooMuchDTP Then
                    dispSuffix = 2
                End If
                If tooMuchShifts Then
                    dispSuffix = 3
                End If
                If agentNotAllowed Then
                    dispSuffix = 4
                End If
                If wonDTP Or tooLittleDTP Then
                    dispSuffix = 5
                End If

                If wonDTP Then
                    dayStr = dayStr & vbNewLine & "Shift(s) missing:" & vbNewLine & rowSOLL
                End If

                If tooLittleDTP Then
                    dayStr = dayStr & vbNewLine & "Unknown shift(s):" & vbNewLine & unknownShiftString
                End If

                If agentNotAllowed Then
                    dayStr = dayStr & vbNewLine & "Unavailable shift(s) for agent(s):" & vbNewLine & agentNotAllowedString
                End If

                If tooMuchShifts Then
                    dayStr = dayStr & vbNewLine & "Too many shifts:" & vbNewLine & colSOLL
                End If
                If tooMuchDTP Then
                    dayStr = dayStr & vbNewLine & "Unavailable shift(s) for date:" & vbNewLine & tooMuchDTPString
                End If

                If missingWarningSupervisor Then
                    dayStr = dayStr & vbNewLine & "Warning supervisor missing!"
                End If

                ' The size is measured even when the text is empty; the popup uses the same Tahoma
                ' 10 measurement as the shift cells.
                Using measureFont As New Font("Tahoma", 10)
                    dgvShiftPlan_Format.setCellPopupSize(gridRow, dgvShiftPlan_req_ColIndex, TextRenderer.MeasureText(dayStr, measureFont))
                End Using

                If dayStr <> "" Then
                    ' Non-empty tooltips are prefixed with the date in dd.MM.yyyy form; with no
                    ' findings the tooltip is cleared.
                    dgvShiftPlan_Format.setCellToolTipText(gridRow, dgvShiftPlan_req_ColIndex, sp.days.days(dayIndex).validity.ToString("dd.MM.yyyy") & ":" & dayStr)
                Else
                    dgvShiftPlan_Format.setCellToolTipText(gridRow, dgvShiftPlan_req_ColIndex, "")
                End If
            End If

            ' Each verdict sets the cell text and a tooltip color from green through increasingly
            ' strong reds; case 5 shows the missing shift codes joined by spaces.
            Select Case dispSuffix
                Case 0
                    dgvShiftPlan_Format.setCellText(gridRow, dgvShiftPlan_req_ColIndex, "OK")
                    dgvShiftPlan_Format.setCellToolTipBackColor(gridRow, dgvShiftPlan_req_ColIndex, Color.LightGreen)
                Case 1
                    dgvShiftPlan_Format.setCellText(gridRow, dgvShiftPlan_req_ColIndex, "WS!")
                    dgvShiftPlan_Format.setCellToolTipBackColor(gridRow, dgvShiftPlan_req_ColIndex, Color.FromArgb(&HFF, &HC0, &HC0))
                Case 2
                    dgvShiftPlan_Format.setCellText(gridRow, dgvShiftPlan_req_ColIndex, "Shiftdate!")
                    dgvShiftPlan_Format.setCellToolTipBackColor(gridRow, dgvShiftPlan_req_ColIndex, Color.FromArgb(&HFF, 128, 128))
                Case 3
                    dgvShiftPlan_Format.setCellText(gridRow, dgvShiftPlan_req_ColIndex, "Shifts")
                    dgvShiftPlan_Format.setCellToolTipBackColor(gridRow, dgvShiftPlan_req_ColIndex, Color.FromArgb(&HFF, 96, 96))
                Case 4
                    dgvShiftPlan_Format.setCellText(gridRow, dgvShiftPlan_req_ColIndex, "Agent!")
                    dgvShiftPlan_Format.setCellToolTipBackColor(gridRow, dgvShiftPlan_req_ColIndex, Color.FromArgb(&HFF, 64, 64))
                Case 5
                    dgvShiftPlan_Format.setCellText(gridRow, dgvShiftPlan_req_ColIndex, missingShiftDisplay)
                    dgvShiftPlan_Format.setCellToolTipBackColor(gridRow, dgvShiftPlan_req_ColIndex, Color.FromArgb(&HFF, 0, 0))
            End Select
            dgvShiftPlan_Format.setCellForeColor(gridRow, dgvShiftPlan_req_ColIndex, Color.Black)

            ' The cell background copies the tooltip color, so the cell and its popup match.
            dgvShiftPlan_Format.setCellBackColor(gridRow, dgvShiftPlan_req_ColIndex, dgvShiftPlan_Format.getCellToolTipBackColor(gridRow, dgvShiftPlan_req_ColIndex))

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: displayRequirementComments" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

    Public Function displayWarningSupervisors(ByRef sp As clsShiftPlan, ByVal dayIndex As Integer) As Boolean
        Try
            Dim row As Integer = gridRowIndexForDay(dayIndex)
            ' Out-of-range rows are logged and skipped, but the function still returns True.
            If row >= 0 And row < frmShiftPlan.dgvShiftPlan.Rows.Count Then
                dgvShiftPlan_Format.setCellText(gridRowIndexForDay(dayIndex), dgvShiftPlan_sup_ColIndex, sp.days.days(dayIndex).warningsupervisors.ToString)
                dgvShiftPlan_Format.setCellForeColor(gridRowIndexForDay(dayIndex), dgvShiftPlan_sup_ColIndex, Color.DarkRed)
                dgvShiftPlan_Format.setCellBackColor(gridRowIndexForDay(dayIndex), dgvShiftPlan_sup_ColIndex, Color.White)
            Else
                MyLog.NewError("You want to display warning supervisor information for dayindex: " & dayIndex)
            End If
            Return True
        Catch ex As Exception
            MyLog.NewError("Function: displayWarningSupervisors" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Fills or clears one agent's column in dgvData from the hour fields that calculateAgentHours
    ''' leaves on the agent. Minutes are shown as hours with up to two decimals, and congé hours are
    ''' shown as 8-hour days. Viewers without permission get the column marked hidden.
    ''' </summary>
    Public Function displayShiftPlanAgentSoldes(ByRef sp As clsShiftPlan, ByVal agentIndex As Integer, _
                             Optional ByVal hideData As Boolean = False) As Boolean
        Dim isDinClockagent As Boolean
        Dim calcHours As Boolean
        Dim hoursColIndex As Integer

        Try
            ' The data column is the main-grid column minus 2, e.g. main column 3 is data column
            ' 1.
            hoursColIndex = agentIndex_dgvShiftPlanCol(agentIndex) - 2

            If agentIndex_dgvShiftPlanCol(agentIndex) = -1 Then

                Return False

            End If


            ' Hiding blanks every value and tooltip in the column, resets the delta backgrounds to
            ' white and the CC marker, then repaints only that column.
            If hideData Then

                dgvData_Format.setCellText(dgvData_Row_TotalHours, hoursColIndex, "")
                dgvData_Format.setCellToolTipText(dgvData_Row_TotalHours, hoursColIndex, "")
                dgvData_Format.setCellText(dgvData_Row_ExtraHours, hoursColIndex, "")
                dgvData_Format.setCellToolTipText(dgvData_Row_ExtraHours, hoursColIndex, "")
                dgvData_Format.setCellText(dgvData_Row_StandbyHours, hoursColIndex, "")
                dgvData_Format.setCellText(dgvData_Row_CongePolHours, hoursColIndex, "")
                dgvData_Format.setCellToolTipText(dgvData_Row_CongePolHours, hoursColIndex, "")
                dgvData_Format.setCellText(dgvData_Row_CongeHours, hoursColIndex, "")
                dgvData_Format.setCellToolTipText(dgvData_Row_CongeHours, hoursColIndex, "")
                dgvData_Format.setCellText(dgvData_Row_TOTAL, hoursColIndex, "")
                dgvData_Format.setCellText(dgvData_Row_ToDo, hoursColIndex, "")
                dgvData_Format.setCellText(dgvData_Row_delta, hoursColIndex, "")
                dgvData_Format.setCellBackColor(dgvData_Row_delta, hoursColIndex, Color.White)
                dgvData_Format.setCellToolTipText(dgvData_Row_delta, hoursColIndex, "")
                dgvData_Format.setCellText(dgvData_Row_delta_noExtra, hoursColIndex, "")
                dgvData_Format.setCellBackColor(dgvData_Row_delta_noExtra, hoursColIndex, Color.White)
                dgvData_Format.setCellToolTipText(dgvData_Row_delta_noExtra, hoursColIndex, "")
                dgvData_Format.setCellText(dgvData_Row_delta_First, hoursColIndex, "")
                dgvData_Format.setCellBackColor(dgvData_Row_delta_First, hoursColIndex, Color.White)
                dgvData_Format.setCellToolTipText(dgvData_Row_delta_First, hoursColIndex, "")
                dgvData_Format.setCellText(dgvData_Row_CongeCET, hoursColIndex, "")
                dgvData_Format.setCellToolTipText(dgvData_Row_CongeCET, hoursColIndex, "")
                dgvData_Format.setCellText(dgvData_Row_CongetoCET, hoursColIndex, "")
                dgvData_Format.setCellToolTipText(dgvData_Row_CongetoCET, hoursColIndex, "")
                dgvData_Format.setCellToolTipText(dgvData_Row_newConge, hoursColIndex, "")
                dgvData_Format.setCellText(dgvData_Row_ShiftCount, hoursColIndex, "")
                dgvData_Format.setCellCCIndication(dgvData_Row_newConge, hoursColIndex, False)
                dgvData_Format.setCellText(dgvData_Row_newConge, hoursColIndex, "")
                dgvData_Format.setCellToolTipText(dgvData_Row_newConge, hoursColIndex, "")
                dgvData_Format.setCellToolTipBackColor(dgvData_Row_newConge, hoursColIndex, dgvData_Format.getCellBackColor(dgvData_Row_newConge, hoursColIndex))

                frmShiftPlan.dgvData.InvalidateColumn(hoursColIndex)

                Return True
            End If

            If agentIndex = -1 Then
                isDinClockagent = False
            Else
                isDinClockagent = mysett.agents.agents(agentIndex).workPeriods.isDinClockAgent(sp.validityStart)

            End If

            Dim solde As Integer = 0

            ' calculateAgentHours must run first, because every field read below comes from it.
            calculateAgentHours(sp, agentIndex)

            ' calcHours is True when the logged-in agent is this agent or one of the role checks
            ' passes.
            calcHours = (loginIndex = agentIndex) Or isShiftplanManager() Or isMasterUser Or isMartina()

            dgvData_Format.setCellHiddenStatus(-1, hoursColIndex, Not calcHours)
            If calcHours Then

                With mysett.agents.agents(agentIndex)
                    If agentIndex_dgvShiftPlanCol(agentIndex) <> -1 Then


                        ' Minutes become hours: 7530 minutes show as "125.5".
                        dgvData_Format.setCellText(dgvData_Row_TotalHours, hoursColIndex, (._disp_onlyShifts_Minutes / 60).ToString("0.##"))
                        dgvData_Format.setCellToolTipText(dgvData_Row_TotalHours, hoursColIndex, "Total des heures prestées.")
                        ' CPol is the remaining congé politique in minutes: 960 minutes allowed
                        ' with 4 hours taken leaves 960 - 240 = 720, shown as "12".
                        Dim CPol As Integer = ._disp_congepolitique_Minutes - (._calc_CongeCpol_Hours * 60)
                        Dim congePolitiqueFirsthalf_Display As String = "Congé politique pris: " & ._calc_CongeCpol_Hours.ToString("0.##") & "h" & _
                        " de " & (._disp_congepolitique_Minutes / 60).ToString("0.##") & _
                        "h" & vbNewLine & "Reste à prendre: " & (CPol / 60).ToString("0.##") & "h"
                        ' The extra figure adds accepted extra, meeting and standby minutes; the
                        ' tooltip lists each non-zero part and any pending extra.
                        Dim totalExtra As Integer = ._disp_extra_Minutes + ._calc_meeting_Minutes + ._calc_standby_Minutes
                        Dim mtgDisplayText As String
                        Dim extraDisplayText As String
                        mtgDisplayText = "Total des heures ajoutées:"
                        If ._disp_extra_Minutes <> 0 Then
                            mtgDisplayText = mtgDisplayText & vbNewLine & IIf(._disp_extra_Minutes > 0, "+", "") & (._disp_extra_Minutes / 60).ToString("0.##") & ": Extra solde (accepté)"
                            mtgDisplayText = mtgDisplayText & vbNewLine & "    (Cliquer droit pour détails)"

                        End If
                        If ._read_extra_pending_Minutes > 0 Then
                            mtgDisplayText = mtgDisplayText & vbNewLine & "  (Extra solde en attente: " & (._read_extra_pending_Minutes / 60).ToString("0.##") & ")"
                        End If

                        If ._calc_meeting_Minutes <> 0 Then
                            mtgDisplayText = mtgDisplayText & vbNewLine & ._disp_meeting_Tooltip
                        End If

                        If ._calc_standby_Minutes <> 0 Then
                            mtgDisplayText = mtgDisplayText & vbNewLine & ._read_standby_Text
                        End If

                        If ._disp_congepolitique_Minutes <> 0 Then
                            mtgDisplayText = mtgDisplayText & vbNewLine & congePolitiqueFirsthalf_Display
                        End If

                        ' The extra cell is written only when there is some extra or pending
                        ' extra; otherwise it keeps its previous content.
                        If (totalExtra <> 0) Or (._read_extra_pending_Minutes <> 0) Then
                            extraDisplayText = ""
                            extraDisplayText = extraDisplayText & (totalExtra / 60).ToString("0.##")
                            dgvData_Format.setCellText(dgvData_Row_ExtraHours, hoursColIndex, extraDisplayText)
                            dgvData_Format.setCellToolTipText(dgvData_Row_ExtraHours, hoursColIndex, mtgDisplayText)
                        End If


                        If ._calc_standbyCET <> 0 Then
                            dgvData_Format.setCellText(dgvData_Row_StandbyHours, hoursColIndex, (._calc_standbyCET / 60).ToString("0.##"))
                        End If

                        If ._disp_congepolitique_Minutes <> 0 Then
                            dgvData_Format.setCellText(dgvData_Row_CongePolHours, hoursColIndex, (CPol / 60).ToString("0.##"))
                            dgvData_Format.setCellToolTipText(dgvData_Row_CongePolHours, hoursColIndex, congePolitiqueFirsthalf_Display)
                        Else
                            dgvData_Format.setCellText(dgvData_Row_CongePolHours, hoursColIndex, "")
                            dgvData_Format.setCellToolTipText(dgvData_Row_CongePolHours, hoursColIndex, "")
                        End If

                        If ._disp_congeTotal_Hours > 0 Then
                            dgvData_Format.setCellText(dgvData_Row_CongeHours, hoursColIndex, ._disp_congeTotal_Hours.ToString("0.##"))
                            dgvData_Format.setCellToolTipText(dgvData_Row_CongeHours, hoursColIndex, "Le nombre d'heures de congé.")
                        Else
                            dgvData_Format.setCellText(dgvData_Row_CongeHours, hoursColIndex, "")
                            dgvData_Format.setCellToolTipText(dgvData_Row_CongeHours, hoursColIndex, "")
                        End If

                        ' For din-clock agents the total is rebuilt as shifts + congé hours x 60 +
                        ' accepted extra + congé politique hours x 60; for others it is the
                        ' precomputed total.
                        If isDinClockagent Then
                            solde = ._disp_onlyShifts_Minutes + ._disp_congeTotal_Hours * 60 + ._disp_extra_Minutes + ._calc_CongeCpol_Hours * 60
                        Else
                            solde = ._disp_total_Minutes
                        End If

                        dgvData_Format.setCellText(dgvData_Row_TOTAL, hoursColIndex, (solde / 60).ToString("0.##"))
                        dgvData_Format.setCellText(dgvData_Row_ToDo, hoursColIndex, (._disp_todo_Minutes / 60).ToString("0.##"))

                        ' The delta shows the new wage minutes as hours, colored by
                        ' getColor_deltaSolde; the tooltip writes it as worked minus to-do.
                        dgvData_Format.setCellText(dgvData_Row_delta, hoursColIndex, (._disp_newWage_Minutes / 60).ToString("0.##"))
                        dgvData_Format.setCellBackColor(dgvData_Row_delta, hoursColIndex, getColor_deltaSolde(._disp_newWage_Minutes))
                        dgvData_Format.setCellToolTipText(dgvData_Row_delta, hoursColIndex, "Votre solde de ce mois ajouté au CET" & vbNewLine & _
                                          "= Heures prestées - heures à faire " & vbNewLine & _
                                          "= " & (._disp_total_Minutes / 60).ToString("0.##") & " - " & (._disp_todo_Minutes / 60).ToString("0.##") & vbNewLine & _
                                          "= " & (._disp_newWage_Minutes / 60).ToString("0.##"))

                        ' Removes accepted extra and meeting time from the delta: 300 - 120 - 60 =
                        ' 120 minutes, shown as "2".
                        Dim Delta_minusExtra As Integer = ._disp_newWage_Minutes - ._read_extra_accepted_Minutes - ._calc_meeting_Minutes
                        dgvData_Format.setCellText(dgvData_Row_delta_noExtra, hoursColIndex, (Delta_minusExtra / 60).ToString("0.##"))
                        dgvData_Format.setCellBackColor(dgvData_Row_delta_noExtra, hoursColIndex, getColor_deltaSolde(._disp_newWage_Minutes - ._read_extra_accepted_Minutes - ._calc_meeting_Minutes))
                        dgvData_Format.setCellToolTipText(dgvData_Row_delta_noExtra, hoursColIndex, " SANS les heures sous extra hours:")

                        Dim newYearlyCetText As String = ""
                        ' noValue marks a yearly figure that is not available, shown as "n/a".
                        If ._save_newYearlyCet_Minutes = noValue Then
                            newYearlyCetText = "n/a"
                        Else
                            newYearlyCetText = (._save_newYearlyCet_Minutes / 60).ToString("0.##")
                        End If

                        dgvData_Format.setCellText(dgvData_Row_delta_First, hoursColIndex, newYearlyCetText)
                        dgvData_Format.setCellBackColor(dgvData_Row_delta_First, hoursColIndex, getColor_deltaSolde(._save_newYearlyCet_Minutes / 60))
                        dgvData_Format.setCellToolTipText(dgvData_Row_delta_First, hoursColIndex, "The Δ solde for the complete year.")

                        If ._calc_CongeCET_Hours <> 0 Then
                            dgvData_Format.setCellText(dgvData_Row_CongeCET, hoursColIndex, ._calc_CongeCET_Hours.ToString("0.##"))
                            dgvData_Format.setCellToolTipText(dgvData_Row_CongeCET, hoursColIndex, "Les heures de congé CET pris pendant ce mois")
                        End If

                        ' In December the remaining congé hours are shown as moving to CET, with
                        ' the days x 8 breakdown in the tooltip.
                        If sp.validity.Month = 12 Then
                            dgvData_Format.setCellText(dgvData_Row_CongetoCET, hoursColIndex, ._save_newConge_hours.ToString("0.##"))
                            dgvData_Format.setCellToolTipText(dgvData_Row_CongetoCET, hoursColIndex, "Le reste du congé annuel est ajouté au CET:" & vbNewLine &
                                (._save_newConge_hours / 8).ToString("0.##") & " x 8 = " & ._save_newConge_hours.ToString("0.##"))
                            dgvData_Format.setCellToolTipText(dgvData_Row_newConge, hoursColIndex, dgvData_Format.getCellToolTipText(dgvData_Row_CongetoCET, hoursColIndex))
                        End If

                        ' Shift count over to-do days at 480 minutes per day: 18 shifts with 9600
                        ' to-do minutes show "18/20".
                        dgvData_Format.setCellText(dgvData_Row_ShiftCount, hoursColIndex, (._disp_ShiftCount_Amount.ToString("0") & "/" & (._disp_todo_Minutes / 480).ToString("0.##")))

                        ' all absences
                        Dim totalConge As Integer = ._disp_congeC_Hours + ._disp_congeCA_Hours + ._calc_CongeCC_Hours

                        Dim newCongeStr As String = ""

                        ' Congé is kept in hours and shown in 8-hour days, so 60 hours shows
                        ' "7.5".
                        Dim newCongeDisplay As String = (._save_newConge_hours / 8).ToString("0.##")

                        ' The tooltip walks from the balance before the month through congé taken,
                        ' extra, CC and parental losses to the balance after it.
                        newCongeStr = "Solde congé avant ce mois: " & (._read_oldConge_Hours / 8).ToString("0.##") & " jour(s)" & vbNewLine &
                                            "Congé pris ce mois: " & (totalConge / 8).ToString("0.##") & " jour(s)"
                        If ._read_extraConge_Hours > 0 Then
                            newCongeStr = newCongeStr & vbNewLine & "Congé extra: " & (._read_extraConge_Hours / 8).ToString("0.##") & " jour(s)"
                        End If
                        If ._read_CC_Conge_Hours > 0 Then
                            newCongeStr = newCongeStr & vbNewLine & "Congé CC ajouté cette année: " & (._read_CC_Conge_Hours / 8).ToString("0.##") & " jour(s)"
                            ' A CC congé addition this year also sets the CC marker on the
                            ' new-congé cell.
                            dgvData_Format.setCellCCIndication(dgvData_Row_newConge, hoursColIndex, True)
                        End If
                        If ._calc_congeloss_Hours > 0 Then
                            newCongeStr = newCongeStr & vbNewLine & "Perte de congé suite au congé parental: " & (._calc_congeloss_Hours / 8).ToString("0.##") & " jour(s)"
                        End If
                        newCongeStr = newCongeStr & vbNewLine & "Solde congé après ce mois: " & (._save_newConge_hours / 8).ToString("0.##") & " jour(s)"

                        If sp.validity.Month = 12 Then
                            ' December adds the note that the remaining congé moves to CET, in
                            ' days and hours.
                            newCongeStr = newCongeStr & vbNewLine & vbNewLine & "Veuillez noter que le reste du congé sera ajouté à votre compte CET:" & vbNewLine &
                                (._save_newConge_hours / 8).ToString("0.##") & " jours x 8 = " & ._save_newConge_hours.ToString("0.##") & " heures."
                        End If

                        dgvData_Format.setCellText(dgvData_Row_newConge, hoursColIndex, newCongeDisplay)
                        dgvData_Format.setCellToolTipText(dgvData_Row_newConge, hoursColIndex, newCongeStr)
                        ' The tooltip background copies the cell's background.
                        dgvData_Format.setCellToolTipBackColor(dgvData_Row_newConge, hoursColIndex, dgvData_Format.getCellBackColor(dgvData_Row_newConge, hoursColIndex))

                        frmShiftPlan.dgvData.InvalidateColumn(hoursColIndex)

                    End If

                End With


            End If


            Return True
        Catch ex As Exception
            MyLog.NewError("Function: showAgentCalculations" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

#End Region

#Region "Display result files"

    ''' <summary>
    ''' add all results to a treeview
    ''' </summary>
    ''' <param name="masterDisplay">displays year per month</param>
    Public Function displayCompleteShiftPlanArchiveInTreeView(ByRef tv As TreeView, ByVal cspList As List(Of clsCompleteShiftPlan), Optional ByVal masterDisplay As Boolean = False) As Boolean
        Dim i, j As Integer
        Try
            ' Clears the tree, skips complete plans with hasError, and hands every other contained
            ' plan to addShiftPlantoTreeview; a Nothing list leaves an empty tree.
            tv.Nodes.Clear()
            If Not IsNothing(cspList) Then
                For i = 0 To cspList.Count - 1
                    If cspList(i).hasError = False Then
                        For j = 0 To cspList(i).shiftplans.shiftPlans.Count - 1
                            'check if the shiftplan can be added to the list
                            addShiftPlantoTreeview(tv, cspList(i).shiftplans.shiftPlans(j), masterDisplay)
                        Next
                    End If
                Next
            End If
            displayCompleteShiftPlanArchiveInTreeView = True
        Catch ex As Exception
            MyLog.NewError("Function: addShiftPlanListToTreeView" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            displayCompleteShiftPlanArchiveInTreeView = False
        End Try
    End Function

#End Region

#Region "Shift Count"

    ''' <summary>
    ''' Counts, per agent column and per shift statistic, the agents' shifts in the period and
    ''' writes the counts into dgv, with "-" for zero. Sick and standby shifts are counted only when
    ''' addMal and addStanby are set. Rows of dgv are taken in statistic order, as
    ''' createShiftStatisticsRows adds them.
    ''' </summary>
    Public Function displayShiftCount(ByRef dgv As DataGridView, ByVal startDate As Date, ByVal endDate As Date, ByVal addMal As Boolean, ByVal addStanby As Boolean) As Boolean
        Dim i, j, k As Integer


        Try
            Dim agentInd As New List(Of Integer)
            For i = 0 To mysett.agents.agents.Count - 1
                ' Virtual and read-only agents are left out; agentInd positions line up with the
                ' entries of agentPrimes.
                If Not (mysett.agents.agents(i).isVirtualAgent Or mysett.agents.agents(i).isReadOnlyAgent) Then
                    agentInd.Add(i)
                End If
            Next

            Dim agentPrimes As List(Of clsPrimes) = getRealPrimesForPeriod(agentInd, startDate, endDate, False)
            ' The first dimension covers the agent columns (dgv columns minus the title column),
            ' the second covers the statistics.
            Dim numberOfShifts(dgv.Columns.Count - 2, mysett.shiftStatistics.shiftStatisticsList.Count - 1) As Integer
            Dim primeColIndex As Integer
            Dim primeColIndexI As Integer
            Dim addedShift As Boolean

            For j = 0 To agentInd.Count - 1
                ' Column minus 2 gives the counter-grid column (1 or more); array slot
                ' primeColIndex - 1 starts at 0. Agents without a column are skipped.
                primeColIndex = agentIndex_dgvShiftPlanCol(agentInd(j)) - 2
                If primeColIndex > -1 Then
                    For i = 0 To agentPrimes(j).shiftList.agentshifts.Count - 1
                        addedShift = True
                        If agentPrimes(j).shiftList.agentshifts(i).isMal And addMal = False Then
                            addedShift = False
                        End If
                        If agentPrimes(j).shiftList.agentshifts(i).isStandby And addStanby = False Then
                            addedShift = False
                        End If
                        If addedShift Then
                            ' A shift is counted once in every statistic that contains it, so
                            ' overlapping statistics can count the same shift.
                            For k = 0 To mysett.shiftStatistics.shiftStatisticsList.Count - 1
                                With mysett.shiftStatistics.shiftStatisticsList(k)
                                    If .containsAgentShift(agentPrimes(j).shiftList.agentshifts(i)) Then
                                        numberOfShifts(primeColIndex - 1, k) += 1
                                    End If


                                End With
                            Next
                        End If
                    Next
                End If
            Next
            For primeColIndexI = 0 To numberOfShifts.GetUpperBound(0)
                For k = 0 To numberOfShifts.GetUpperBound(1)
                    ' Row k holds statistic k; array slot i goes to cell i + 1, after the title
                    ' column.
                    dgv.Rows(k).Cells(primeColIndexI + 1).Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    If numberOfShifts(primeColIndexI, k) <> 0 Then
                        dgv.Rows(k).Cells(primeColIndexI + 1).Value = CStr(numberOfShifts(primeColIndexI, k))
                    Else
                        dgv.Rows(k).Cells(primeColIndexI + 1).Value = "-"
                    End If
                Next
            Next

            displayShiftCount = True
        Catch ex As Exception
            MyLog.NewError("Function: displayShiftCount" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            displayShiftCount = False
        End Try
    End Function

#End Region

#Region "Primes"

    ''' <summary>
    ''' Fills dgvPrimes for the period. Agents not working in the "Cli" office at startDate get
    ''' real, norm and delta rows; agents in it get only their real values. Values arrive in minutes
    ''' and are shown in hours.
    ''' </summary>
    Public Function displayAgentPrimes(ByRef dgv As DataGridView, ByVal startDate As Date, ByVal endDate As Date, ByVal rounded As Boolean) As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim realPrimes, normPrimes, deltaPrimes As List(Of clsPrimes)
        Dim agentListOfficeThatFit, agentListOffice As List(Of Integer)
        Dim totalPrime As Long
        Dim dgvPrimeColIndex As Integer
        Dim toDoHours As Long
        Dim datestr As String = ""

        Dim primeRatio1TSA, primeRatio1TDI, primeRatio1TNU, primeRatio1TFE As Double
        Dim primeNorm1TSA, primeNorm1TDI, primeNorm1TNU, primeNorm1TFE As Double
        Dim primeDelta1TSA, primeDelta1TDI, primeDelta1TNU, primeDelta1TFE As Double
        Dim displayPlus, displayGrey As Integer

        Try
            datestr = ""

            totalPrime = DateDiff(DateInterval.Day, startDate, endDate) + 1

            toDoHours = getToDoHours(startDate, endDate)

            agentListOfficeThatFit = New List(Of Integer)
            agentListOffice = New List(Of Integer)
            For i = 0 To mysett.agents.agents.Count - 1
                If Not (mysett.agents.agents(i).isVirtualAgent Or mysett.agents.agents(i).isReadOnlyAgent) Then
                    ' Splits the counted agents by whether they work in "Cli" at startDate;
                    ' virtual and read-only agents are skipped.
                    If mysett.agents.agents(i).workPeriods.isWorkingInOffice(startDate, "Cli") Then
                        agentListOffice.Add(i)
                    Else
                        agentListOfficeThatFit.Add(i)
                    End If
                End If

            Next

            ' The code reads index agentListOfficeThatFit.Count of normPrimes and realPrimes, one
            ' past the last agent, as the reference for the ratios below.
            normPrimes = getAgentTheoreticalAmountOfRealPrimes(agentListOfficeThatFit, startDate, endDate, False)
            realPrimes = getRealPrimesForPeriod(agentListOfficeThatFit, startDate, endDate, False)
            deltaPrimes = getRealPrimesForPeriod(agentListOffice, startDate, endDate, False)

            ' Deltas are bold, red or green, and show a plus sign; norm values are grey.
            displayPlus = valueDisplayEnum.valueDisplay_RedGreen + valueDisplayEnum.valueDisplay_Bold + valueDisplayEnum.valueDisplay_ShowPlus
            displayGrey = valueDisplayEnum.valueDisplay_Grey

            'put out same office type agents:
            For i = 0 To agentListOfficeThatFit.Count - 1
                dgvPrimeColIndex = agentIndex_dgvShiftPlanCol(agentListOfficeThatFit(i)) - 2
                If dgvPrimeColIndex > -1 Then
                    ' Each prime type uses the agent's share of the theoretical reference. With
                    ' 600 of 6000 the ratio is 0.1; a real reference of 5400 gives a norm of 540,
                    ' and a real 600 gives a delta of +60 minutes, shown as "+1.00". A 0/0 ratio
                    ' yields NaN, which putValueInDgvCell shows as "-".
                    primeRatio1TSA = CDbl(normPrimes(i).p1TSA_tot) / CDbl(normPrimes(agentListOfficeThatFit.Count).p1TSA_tot)
                    primeRatio1TDI = CDbl(normPrimes(i).p1TDI_tot) / CDbl(normPrimes(agentListOfficeThatFit.Count).p1TDI_tot)
                    primeRatio1TNU = CDbl(normPrimes(i).p1TNU_tot) / CDbl(normPrimes(agentListOfficeThatFit.Count).p1TNU_tot)
                    primeRatio1TFE = CDbl(normPrimes(i).p1TFE_tot) / CDbl(normPrimes(agentListOfficeThatFit.Count).p1TFE_tot)

                    primeNorm1TSA = realPrimes(agentListOfficeThatFit.Count).p1TSA_tot * primeRatio1TSA
                    primeNorm1TDI = realPrimes(agentListOfficeThatFit.Count).p1TDI_tot * primeRatio1TDI
                    primeNorm1TNU = realPrimes(agentListOfficeThatFit.Count).p1TNU_tot * primeRatio1TNU
                    primeNorm1TFE = realPrimes(agentListOfficeThatFit.Count).p1TFE_tot * primeRatio1TFE

                    primeDelta1TSA = realPrimes(i).p1TSA_tot - primeNorm1TSA
                    primeDelta1TDI = realPrimes(i).p1TDI_tot - primeNorm1TDI
                    primeDelta1TNU = realPrimes(i).p1TNU_tot - primeNorm1TNU
                    primeDelta1TFE = realPrimes(i).p1TFE_tot - primeNorm1TFE

                    ' Minutes become hours for display; rounded switches between "0" and "0.00".
                    putValueInDgvCell(dgv, dgvPrimes_Row_1TSA_real, dgvPrimeColIndex, realPrimes(i).p1TSA_tot / 60, rounded)
                    putValueInDgvCell(dgv, dgvPrimes_Row_1TDI_real, dgvPrimeColIndex, realPrimes(i).p1TDI_tot / 60, rounded)
                    putValueInDgvCell(dgv, dgvPrimes_Row_1TNU_real, dgvPrimeColIndex, realPrimes(i).p1TNU_tot / 60, rounded)
                    putValueInDgvCell(dgv, dgvPrimes_Row_1TFE_real, dgvPrimeColIndex, realPrimes(i).p1TFE_tot / 60, rounded)

                    putValueInDgvCell(dgv, dgvPrimes_Row_1TSA_norm, dgvPrimeColIndex, primeNorm1TSA / 60, rounded, displayGrey)
                    putValueInDgvCell(dgv, dgvPrimes_Row_1TDI_norm, dgvPrimeColIndex, primeNorm1TDI / 60, rounded, displayGrey)
                    putValueInDgvCell(dgv, dgvPrimes_Row_1TNU_norm, dgvPrimeColIndex, primeNorm1TNU / 60, rounded, displayGrey)
                    putValueInDgvCell(dgv, dgvPrimes_Row_1TFE_norm, dgvPrimeColIndex, primeNorm1TFE / 60, rounded, displayGrey)

                    putValueInDgvCell(dgv, dgvPrimes_Row_1TSA_delta, dgvPrimeColIndex, primeDelta1TSA / 60, rounded, displayPlus)
                    putValueInDgvCell(dgv, dgvPrimes_Row_1TDI_delta, dgvPrimeColIndex, primeDelta1TDI / 60, rounded, displayPlus)
                    putValueInDgvCell(dgv, dgvPrimes_Row_1TNU_delta, dgvPrimeColIndex, primeDelta1TNU / 60, rounded, displayPlus)
                    putValueInDgvCell(dgv, dgvPrimes_Row_1TFE_delta, dgvPrimeColIndex, primeDelta1TFE / 60, rounded, displayPlus)

                    putValueInDgvCell(dgv, dgvPrimes_Row_TOTAL_real, dgvPrimeColIndex, (realPrimes(i).p1TSA_tot + realPrimes(i).p1TDI_tot + realPrimes(i).p1TNU_tot + realPrimes(i).p1TFE_tot) / 60, rounded)
                    putValueInDgvCell(dgv, dgvPrimes_Row_TOTAL_norm, dgvPrimeColIndex, (primeNorm1TSA + primeNorm1TDI + primeNorm1TNU + primeNorm1TFE) / 60, rounded, displayGrey)
                    putValueInDgvCell(dgv, dgvPrimes_Row_TOTAL_delta, dgvPrimeColIndex, (primeDelta1TSA + primeDelta1TDI + primeDelta1TNU + primeDelta1TFE) / 60, rounded, displayPlus)
                End If

            Next
            ' "Cli" agents get only the real values, written to rows 0, 3, 6 and 9 (the four real
            ' rows) with default black, unrounded formatting.
            For i = 0 To agentListOffice.Count - 1
                dgvPrimeColIndex = agentIndex_dgvShiftPlanCol(agentListOffice(i)) - 2
                If dgvPrimeColIndex > -1 Then

                    putValueInDgvCell(dgv, 0, dgvPrimeColIndex, deltaPrimes(i).p1TSA_tot / 60)
                    putValueInDgvCell(dgv, 3, dgvPrimeColIndex, deltaPrimes(i).p1TDI_tot / 60)
                    putValueInDgvCell(dgv, 6, dgvPrimeColIndex, deltaPrimes(i).p1TNU_tot / 60)
                    putValueInDgvCell(dgv, 9, dgvPrimeColIndex, deltaPrimes(i).p1TFE_tot / 60)


                End If
            Next

            displayAgentPrimes = True
        Catch ex As Exception
            MyLog.NewError("Function: displayAgentPrimes" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            displayAgentPrimes = False
        End Try
    End Function

    Public Sub createShiftStatisticsRows()
        Dim totalHeight As Integer
        Dim i As Integer

        With modconstants.mysett.shiftStatistics
            With frmShiftPlan.dgvShiftCounter

                ' Rows are rebuilt only when the counter grid already has columns; the panel is
                ' resized either way.
                If .Columns.Count > 0 Then
                    .Rows.Clear()
                    totalHeight = 0
                    For i = 0 To mysett.shiftStatistics.shiftStatisticsList.Count - 1
                        ' One row per statistic, 16 pixels high, with its name and its full
                        ' description as the tooltip; the grid height is the sum plus 3.
                        Dim dgvRow As DataGridViewRow = .Rows(.Rows.Add())
                        dgvRow.Height = 16
                        dgvRow.Cells(0).Value = mysett.shiftStatistics.shiftStatisticsList(i).name
                        dgvRow.Cells(0).ToolTipText = mysett.shiftStatistics.shiftStatisticsList(i).getFullDescription
                        totalHeight = totalHeight + dgvRow.Height
                        dgvRow = Nothing
                    Next
                    .Height = totalHeight + 3
                End If

                frmShiftPlan.pnlShiftCounter.Height = .Top + .Height

            End With

        End With
    End Sub
    ''' <summary>
    ''' Writes a number into a cell with centered text and formatting driven by the valueDisplayEnum
    ''' flags.
    ''' </summary>
    Public Sub putValueInDgvCell(ByRef dgv As DataGridView, ByVal rowIndex As Integer, ByVal colIndex As Integer, ByVal value As Double, Optional ByVal rounded As Boolean = False, Optional ByVal valueDisplay As Integer = 0)

        dgv.Rows(rowIndex).Cells(colIndex).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dim formatstring As String = IIf(rounded, "0", "0.00")
        ' NaN shows "-" and leaves the cell's font and color as they were.
        If Double.IsNaN(value) = True Then
            dgv.Rows(rowIndex).Cells(colIndex).Value = "-"
        Else
            ' The plus sign applies only to positive values; an exact 0 shows "-", while 0.4
            ' rounded shows "0".
            If ((valueDisplay And valueDisplayEnum.valueDisplay_ShowPlus) = valueDisplayEnum.valueDisplay_ShowPlus) And value > 0 Then
                dgv.Rows(rowIndex).Cells(colIndex).Value = "+" & value.ToString(formatstring)

            Else
                If value = 0 Then
                    dgv.Rows(rowIndex).Cells(colIndex).Value = value.ToString("-")
                Else
                    dgv.Rows(rowIndex).Cells(colIndex).Value = value.ToString(formatstring)
                End If

            End If

            If ((valueDisplay And valueDisplayEnum.valueDisplay_Bold) = valueDisplayEnum.valueDisplay_Bold) Then
                dgv.Rows(rowIndex).Cells(colIndex).Style.Font = New Font(dgv.Font, FontStyle.Bold)
            End If

            ' RedGreen colors 0 and above dark green and negatives red; without it, the Grey flag
            ' gives gray, and black is the fallback.
            If ((valueDisplay And valueDisplayEnum.valueDisplay_RedGreen) = valueDisplayEnum.valueDisplay_RedGreen) Then

                If value >= 0 Then
                    dgv.Rows(rowIndex).Cells(colIndex).Style.ForeColor = Color.DarkGreen
                Else
                    dgv.Rows(rowIndex).Cells(colIndex).Style.ForeColor = Color.Red
                End If
            Else
                If ((valueDisplay And valueDisplayEnum.valueDisplay_Grey) = valueDisplayEnum.valueDisplay_Grey) Then
                    dgv.Rows(rowIndex).Cells(colIndex).Style.ForeColor = Color.Gray
                Else
                    dgv.Rows(rowIndex).Cells(colIndex).Style.ForeColor = Color.Black
                End If

            End If

        End If


    End Sub

#End Region

#Region "treeview"

    ''' <summary>
    ''' Adds one plan node to the tree. In master view it goes under its month node, labelled by
    ''' plan type and the name from its 13th character on. Otherwise hidden plans are skipped and
    ''' the node goes under its year, labelled MM.yyyy. Release plans use images 0/1, final plans
    ''' 2/3, and other types add no node.
    ''' </summary>
    Public Function addShiftPlantoTreeview(ByRef tv As TreeView, ByVal sp As clsShiftPlan, Optional ByVal masterDisplay As Boolean = False) As Boolean
        Dim monthNode As TreeNode
        Dim spkey As String

        Try
            If masterDisplay Then
                monthNode = addMonthTotreeview(tv, sp.validity)

                spkey = monthNode.Name & "_" & sp.name
                Select Case sp.shiftPlanType
                    Case clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Release
                        monthNode.Nodes.Add(spkey, "1. Rel: " & Mid(sp.name, 13), 0, 1)
                    Case clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final
                        monthNode.Nodes.Add(spkey, "2. Fin: " & Mid(sp.name, 13), 2, 3)
                End Select
            Else

                If sp.isHidden = False Then
                    Dim yearnode As TreeNode = addYearTotreeview(tv, sp.validity)
                    spkey = getMonthlyNodeKey(sp.validity) & "_" & sp.name
                    Select Case sp.shiftPlanType
                        Case clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Release
                            yearnode.Nodes.Add(spkey, sp.validity.ToString("MM.yyyy"), 0, 1)
                        Case clsShiftPlan.shiftPlanTypeEnum.shiftplanType_Final
                            yearnode.Nodes.Add(spkey, sp.validity.ToString("MM.yyyy"), 2, 3)
                    End Select
                End If

            End If

            Return True
        Catch ex As Exception
            MyLog.NewError("Function: addShiftPlantoTreeview" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function

#End Region

#Region "combobox-fill"
    ''' <summary>
    ''' Lists the office type's possible shift types by name and selects the first. An office type
    ''' with none makes SelectedIndex = 0 throw, and this Sub has no handler, so callers must pass
    ''' at least one possible shift type.
    ''' </summary>
    Public Sub displayShiftTypes(ByVal ot As clsOfficeType, ByVal cb As ComboBox)
        Dim i As Integer

        With cb
            With .Items
                .Clear()
                For i = 0 To ot.possibleShiftTypes.possibleShiftTypes.Count - 1
                    .Add(ot.possibleShiftTypes.possibleShiftTypes(i).name)
                Next
            End With
            .SelectedIndex = 0
        End With
    End Sub

    Public Function getComboBoxStateColor(ByVal state As String) As Color
        Dim colorname As String = ""
        Dim tcolor As Color

        ' The state is matched to projectStates without regard to case; unknown states return mid
        ' gray, otherwise the back color configured for that state's key is returned.
        Select Case UCase(state)
            Case UCase(projectStates(0))
                colorname = "pro_state_not_started"
            Case UCase(projectStates(1))
                colorname = "pro_state_ongoing"
            Case UCase(projectStates(2))
                colorname = "pro_state_done"
            Case UCase(projectStates(3))
                colorname = "pro_state_overdue"

            Case Else
                Return Color.FromArgb(128, 128, 128)
        End Select
        mysett.generalsettings.colors.getColors(colorname, Nothing, tcolor)
        Return tcolor
    End Function

#End Region

End Module
