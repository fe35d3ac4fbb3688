''' <summary>
''' A form for building a weekly schedule of event macros. Each ScheduleTask pairs a macro from the
''' combo box with an hour, minute, set of weekdays and description, and is shown as one row of
''' lstviewST whose Tag holds the task object itself. On load the list comes from the RCDevice
''' singleton and Add appends rows. Edit switches mode to EDIT, where the picker, combo box, day
''' boxes and text box write straight into the selected row's task. Before editing, Edit copies
''' every task into tempList so that Cancel, or Close while still editing, can restore them, while
''' Apply rebuilds ScheduleTaskList from the rows and stores it on the device. Close also turns the
''' list into one script text, grouped by macro type, in Globals.MacroSchedulerTxtFile.
''' </summary>
Public Class Scheduling

    Dim selectedTime As TimeSpan
    Dim DayOfTheWeek(6) As Byte
    Dim DatOfTheWeekString As String
    ''' <summary>
    ''' The tasks handed back to the device; Add and Apply replace it with a new list built from the
    ''' rows' Tags, so the list view order is the order kept.
    ''' </summary>
    Private ScheduleTaskList As List(Of ScheduleTask)
    ''' <summary>
    ''' Field-by-field copies of the tasks made when Edit is pressed; Cancel rebinds the view from
    ''' them and Close uses them while still in EDIT mode, so edits made through the live Tag
    ''' objects are dropped.
    ''' </summary>
    Private tempList As New List(Of ScheduleTask)
    ''' <summary>
    ''' Days ticked in the seven check boxes, rebuilt as a new list, Sunday first, on every box
    ''' change; Nothing until a box changes for the first time.
    ''' </summary>
    Private DayOfTheWeekTemp As List(Of DayOfWeek)
    ''' <summary>
    ''' READ or EDIT; only in EDIT do the control change handlers write into the selected task.
    ''' </summary>
    Dim mode As ListViewMode
    Dim LastListView As ListView
    Dim LastSelectedScheduleTask As ScheduleTask

    ''' <summary>
    ''' Only special macros with at least one command, and whose name contains neither excluded
    ''' text, are offered; if none qualify the user is told and Close is called. Timer1 starts here
    ''' and keeps reapplying the column widths.
    ''' </summary>
    Private Sub Scheduling_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim specialMacro As RCMacro

        Dim cmdsCount As Integer

        cmbxActiveMacro.Items.Clear()  'This combobox is for inserting an active macro as a scheduling task
        lstScheduleTask.Items.Clear()  'This listbox holds all the scheduling tasks
        lstviewST.Items.Clear()        'This listview is for holding all the scheduling information.
        Timer1.Start()
        mode = ListViewMode.READ
        For Each specialMacro In RCDevice.GetInstance().SpecialMacros
            cmdsCount = specialMacro.GetCommandsCount()
            If cmdsCount > 0 Then
                If Not specialMacro.Name.Contains("Inactivity") And Not specialMacro.Name.Contains("Startup") Then ' We dont have Inactivity or Startup in the list of scheduling
                    cmbxActiveMacro.Items.Add(specialMacro)
                End If
            End If
        Next

        If cmbxActiveMacro.Items.Count > 0 Then
            cmbxActiveMacro.SelectedIndex = 0
            btnAdd.Enabled = True
            btnEdit.Enabled = True

        Else
            MsgBox("There is no active macro for scheduling, please set them on the Event Macros tab.")
            Me.Close()
        End If

        If RCDevice.GetInstance().ScheduleTaskList IsNot Nothing Then ' check if list already exists on the device
            ScheduleTaskList = RCDevice.GetInstance().ScheduleTaskList
            ListViewDataBind(ScheduleTaskList)
        Else
            ScheduleTaskList = New List(Of ScheduleTask)
        End If
    End Sub
    ''' <summary>
    ''' Builds the task from the current controls before checking the days; only the picker's time
    ''' of day is used, so a picker set to 14:35 on any date gives TaskHour 14 and TaskMinutes 35.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim newScheduleTask As New ScheduleTask
        Dim dt As DateTime
        dt = dpTime.Value
        Dim lvi As ListViewItem

        newScheduleTask.ActiveMacro = cmbxActiveMacro.SelectedItem
        newScheduleTask.TaskHour = dt.TimeOfDay.Hours
        newScheduleTask.TaskMinutes = dt.TimeOfDay.Minutes
        ' This shares the list object, which stays unchanged later because each day box change
        ' makes a new list instead of altering this one.
        newScheduleTask.DaysOfTheWeek = DayOfTheWeekTemp
        ' TaskID follows the row count, not the highest ID: with rows 1, 2 and 3 and one deleted,
        ' the next task gets ID 3.
        newScheduleTask.TaskID = lstviewST.Items.Count + 1
        newScheduleTask.Description = txtDesc.Text

        If ScheduleTaskList Is Nothing Then
            ScheduleTaskList = New List(Of ScheduleTask)
        End If
        ' Resyncs ScheduleTaskList with the rows, so rows removed by Delete are not carried into
        ' the list before the new task is added.
        RefreshScheduleTaskList()
        ' This is Nothing until a day box has changed once, and empty when every box is
        ' cleared again; both are refused.
        If DayOfTheWeekTemp Is Nothing OrElse DayOfTheWeekTemp.Count = 0 Then
            MsgBox("Please enter the day of the week for this task.")
            Exit Sub
        End If
        ScheduleTaskList.Add(newScheduleTask)

        ' Same five columns as ListViewDataBind, but the first shows TaskID; the edit handlers
        ' rely on indexes 1 to 4 for macro, time, days and description.
        lvi = New ListViewItem(newScheduleTask.TaskID.ToString())
        lvi.Tag = newScheduleTask
        lvi.SubItems.Add(newScheduleTask.ActiveMacro.Name)
        lvi.SubItems.Add(newScheduleTask.TimeToString())
        lvi.SubItems.Add(newScheduleTask.DayOfTheWeekDisplayString())
        lvi.SubItems.Add(newScheduleTask.Description)
        lstviewST.Items.Add(lvi)
        lstScheduleTask.Items.Add(newScheduleTask)
    End Sub
    ''' <summary>
    ''' Refills the list view from the given list, numbering the first column 1, 2, 3 in list order
    ''' rather than using TaskID, and tagging each row with the task object itself, so later edits
    ''' through a row change that object in the list.
    ''' </summary>
    Private Sub ListViewDataBind(ByVal ScheduleTaskList As List(Of ScheduleTask))
        Dim n As Integer = 1
        Dim lvi As ListViewItem
        lstviewST.Items.Clear()
        For Each sTL As ScheduleTask In ScheduleTaskList
            lvi = New ListViewItem(n.ToString)
            n = n + 1
            lvi.Tag = sTL
            lvi.SubItems.Add(sTL.ActiveMacro.Name)
            lvi.SubItems.Add(sTL.TimeToString())
            lvi.SubItems.Add(sTL.DayOfTheWeekDisplayString())
            lvi.SubItems.Add(sTL.Description)
            lstviewST.Items.Add(lvi)
        Next
    End Sub
    ''' <summary>
    ''' Also fires when lstviewST_SelectedIndexChanged loads a task into the picker, which just
    ''' writes the same hour and minute back to that task.
    ''' </summary>
    Public Sub dpTime_changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpTime.ValueChanged
        Dim lwi As New ListViewItem
        If mode = ListViewMode.EDIT Then
            If Not lstviewST.SelectedItems Is Nothing Then
                If lstviewST.SelectedItems.Count > 0 Then
                    lwi = lstviewST.SelectedItems(0)
                    Dim st As ScheduleTask = lwi.Tag
                    st.TaskHour = dpTime.Value.Hour
                    st.TaskMinutes = dpTime.Value.Minute
                    lwi.SubItems(2).Text = st.TimeToString()
                End If
            End If
        End If
    End Sub

    Private Sub cmbxActiveMacro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbxActiveMacro.SelectedIndexChanged

        Dim lwi As New ListViewItem
        If mode = ListViewMode.EDIT Then
            If Not lstviewST.SelectedItems Is Nothing Then
                If lstviewST.SelectedItems.Count > 0 Then
                    lwi = lstviewST.SelectedItems(0)
                    Dim st As ScheduleTask = lwi.Tag
                    ' The combo box holds RCMacro items, so SelectedItem is stored as the task's
                    ' macro object.
                    st.ActiveMacro = cmbxActiveMacro.SelectedItem
                    lwi.SubItems(1).Text = st.ActiveMacro.Name
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' One handler for all seven boxes: it rebuilds the day list from every box each time, so the
    ''' order is always Sunday to Saturday whatever order they were ticked, e.g. ticking Fri then
    ''' Mon gives Monday, Friday.
    ''' </summary>
    Private Sub chbxSun_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbxSun.CheckedChanged, chbxMon.CheckedChanged, chbxTue.CheckedChanged, chbxWed.CheckedChanged, chbxThu.CheckedChanged, chbxFri.CheckedChanged, chbxSat.CheckedChanged
        Dim lwi As New ListViewItem
        Dim st As ScheduleTask
        DatOfTheWeekString = ""
        DayOfTheWeekTemp = New List(Of DayOfWeek)

        If chbxSun.Checked = True Then

            DayOfTheWeekTemp.Add(DayOfWeek.Sunday)
        End If

        If chbxMon.Checked = True Then
            DayOfTheWeekTemp.Add(DayOfWeek.Monday)
        End If

        If chbxTue.Checked = True Then
            DayOfTheWeekTemp.Add(DayOfWeek.Tuesday)
        End If

        If chbxWed.Checked = True Then
            DayOfTheWeekTemp.Add(DayOfWeek.Wednesday)
        End If

        If chbxThu.Checked = True Then
            DayOfTheWeekTemp.Add(DayOfWeek.Thursday)
        End If

        If chbxFri.Checked = True Then
            DayOfTheWeekTemp.Add(DayOfWeek.Friday)
        End If

        If chbxSat.Checked = True Then
            DayOfTheWeekTemp.Add(DayOfWeek.Saturday)
        End If

        If mode = ListViewMode.EDIT Then
            If Not lstviewST.SelectedItems Is Nothing Then
                If lstviewST.SelectedItems.Count > 0 Then
                    lwi = lstviewST.SelectedItems(0)
                    st = lwi.Tag
                    ' When CheckedDaysOfTheWeek clears and resets the boxes, each change passes
                    ' through here and briefly gives the task partial day lists; the last change
                    ' leaves it matching the boxes.
                    st.DaysOfTheWeek = DayOfTheWeekTemp
                    lwi.SubItems(3).Text = st.DayOfTheWeekDisplayString()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds one section per macro offered in the combo box, in combo box order, each a line
    ''' "[Type]" followed by the ScheduleScriptString of every task whose macro has the same Type; a
    ''' macro with no tasks still gets an empty section, and the text begins with a line break.
    ''' </summary>
    Private Sub btnClose_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Dim FullScript As String = ""
        Dim ActiveMacroScript As String = ""
        Dim sc As ScheduleTask
        Globals.MacroSchedulerTxtFile = ""
        Timer1.Stop()
        ' Closing while still editing, without Apply, keeps the copies taken when Edit was pressed
        ' and drops those edits; in READ mode the list holds what Add or Apply left.
        If mode = ListViewMode.EDIT Then
            ScheduleTaskList = tempList
        End If
        'This section is for putting all the data inside the scheduler txt file
        For Each AM As RCMacro In cmbxActiveMacro.Items
            ActiveMacroScript = ""
            For Each sc In ScheduleTaskList
                If AM.Type.Equals(sc.ActiveMacro.Type) Then
                    ActiveMacroScript = ActiveMacroScript + sc.ScheduleScriptString()
                End If
            Next
            ' Example: macros of types A and B with two tasks on A give a line break, [A], a line
            ' break, both A task strings, then a line break, [B] and a final line break.
            FullScript = FullScript & vbCrLf & "[" & AM.Type.ToString & "]" & vbCrLf & ActiveMacroScript
        Next
        Globals.MacroSchedulerTxtFile = FullScript
        RCDevice.GetInstance().ScheduleTaskList = ScheduleTaskList
        Me.Close()
    End Sub

    ''' <summary>
    ''' In EDIT mode, loads the newly selected task into the controls and marks its row red after
    ''' clearing every row's colour; the change handlers fired by these assignments write the same
    ''' values back to that same task. Deselection also raises this event, which the count check
    ''' ignores.
    ''' </summary>
    Private Sub lstviewST_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstviewST.SelectedIndexChanged
        Dim lwi As ListViewItem
        Dim CurScheduleTask As ScheduleTask
        Dim temp As New ListViewItem

        lwi = New ListViewItem

        If lstviewST.SelectedItems.Count > 0 Then
            If mode = ListViewMode.EDIT Then
                For Each li As ListViewItem In lstviewST.Items
                    li.BackColor = Color.Empty
                Next
                CurScheduleTask = lstviewST.SelectedItems(0).Tag
                ' Matched by display name; if no combo entry has that exact text the combo box
                ' keeps its current choice.
                Dim macroIndex As Integer = cmbxActiveMacro.FindStringExact(CurScheduleTask.ActiveMacro.Name)
                If macroIndex >= 0 Then
                    cmbxActiveMacro.SelectedIndex = macroIndex
                End If
                txtDesc.Text = CurScheduleTask.Description
                ' Keeps the picker's date and sets seconds to zero, since only hour and minute are
                ' stored.
                dpTime.Value = New DateTime(dpTime.Value.Year, dpTime.Value.Month, dpTime.Value.Day, CurScheduleTask.TaskHour, CurScheduleTask.TaskMinutes, 0)
                ' The loop inside iterates the task's current day list; the day handler replaces
                ' st.DaysOfTheWeek with new lists rather than changing that one, so the list being
                ' iterated stays the same.
                CheckedDaysOfTheWeek(CurScheduleTask.DaysOfTheWeek)
                lwi = lstviewST.SelectedItems(0)
                lwi.BackColor = Color.Red
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fixed widths for the five columns; Timer1_Tick calls this on every tick, so any width a user
    ''' drags is reset at the next tick.
    ''' </summary>
    Private Sub ResizeColumns()
        lstviewST.Columns(0).Width = 60
        lstviewST.Columns(1).Width = 132
        lstviewST.Columns(2).Width = 77
        lstviewST.Columns(3).Width = 380
        lstviewST.Columns(4).Width = 295


    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ResizeColumns()
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' The button doubles as Cancel; its caption decides which branch runs.
        If btnEdit.Text.Contains("Edit") Then
            tempList = New List(Of ScheduleTask)
            If Not ScheduleTaskList Is Nothing Then
                For Each St As ScheduleTask In ScheduleTaskList
                    ' Each copy is a new ScheduleTask, but ActiveMacro and DaysOfTheWeek are the
                    ' same objects as in the original; edits replace those fields rather than
                    ' changing the objects, so the copies keep the pre-edit values.
                    Dim cpyStkSchedul As New ScheduleTask
                    cpyStkSchedul.TaskID = St.TaskID
                    cpyStkSchedul.ActiveMacro = St.ActiveMacro
                    cpyStkSchedul.TaskHour = St.TaskHour
                    cpyStkSchedul.TaskMinutes = St.TaskMinutes
                    cpyStkSchedul.DaysOfTheWeek = St.DaysOfTheWeek
                    cpyStkSchedul.Description = St.Description
                    tempList.Add(cpyStkSchedul)
                Next
            End If
            mode = ListViewMode.EDIT
            btnDelete.Enabled = True
            btnEdit.BackColor = Color.Red
            btnDelete.BackColor = Color.Red
            btnEdit.Text = "Cancel"
            btnApplay.Enabled = True
            btnApplay.BackColor = Color.Green

            lstviewST.FullRowSelect = True
            If lstviewST.Items.Count > 0 Then
                ' Selecting the first row raises lstviewST_SelectedIndexChanged, which loads that
                ' task into the controls.
                lstviewST.Items(0).Selected = True
            End If
        Else
            mode = ListViewMode.READ
            ' Cancel restores the list view and ScheduleTaskList from the copies made when Edit
            ' was pressed.
            ListViewDataBind(tempList)
            ' After this ScheduleTaskList and tempList are one list; the next Edit makes a fresh
            ' tempList.
            ScheduleTaskList = tempList
            btnEdit.Text = "Edit"
            lstviewST.FullRowSelect = False
            btnDelete.Enabled = False
            btnEdit.BackColor = btnAdd.BackColor
            btnApplay.BackColor = btnAdd.BackColor
            btnDelete.BackColor = btnAdd.BackColor
            btnApplay.Enabled = False
            If Not lstviewST Is Nothing Then
                For Each li As ListViewItem In lstviewST.Items
                    li.BackColor = Color.Empty
                Next
            End If

        End If
    End Sub

    Private Function CopyListView() As ListView
        Dim tempListView As New ListView

        For Each lvI As ListViewItem In lstviewST.Items
            tempListView.Items.Add(lvI)
        Next

        Return tempListView
    End Function

    ''' <summary>
    ''' Clears all seven boxes, then ticks one per day in the list, each change raising
    ''' chbxSun_CheckedChanged; an empty list leaves every box clear.
    ''' </summary>
    Private Sub CheckedDaysOfTheWeek(ByVal days As List(Of DayOfWeek))
        chbxSun.Checked = False
        chbxMon.Checked = False
        chbxTue.Checked = False
        chbxWed.Checked = False
        chbxThu.Checked = False
        chbxFri.Checked = False
        chbxSat.Checked = False
        For Each day As DayOfWeek In days

            If day = DayOfWeek.Sunday Then
                chbxSun.Checked = True
            ElseIf day = DayOfWeek.Monday Then
                chbxMon.Checked = True
            ElseIf day = DayOfWeek.Tuesday Then
                chbxTue.Checked = True
            ElseIf day = DayOfWeek.Wednesday Then
                chbxWed.Checked = True
            ElseIf day = DayOfWeek.Thursday Then
                chbxThu.Checked = True
            ElseIf day = DayOfWeek.Friday Then
                chbxFri.Checked = True
            ElseIf day = DayOfWeek.Saturday Then
                chbxSat.Checked = True

            End If

        Next
    End Sub

    ''' <summary>
    ''' Removes only the row; ScheduleTaskList drops the task when Apply or Add rebuilds it from the
    ''' rows, and Cancel brings the row back from tempList.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If lstviewST.SelectedItems.Count > 0 Then
            lstviewST.SelectedItems(0).Remove()
        End If
    End Sub
    ''' <summary>
    ''' Checks every row without stopping early, so if several rows hold a task equal to the
    ''' argument the last one is returned; Nothing when none match.
    ''' </summary>
    Private Function FindItemInListView(ByVal curScheduleTask As ScheduleTask) As ListViewItem
        Dim ScheduleTask As Boolean = False
        Dim listItem As New ListViewItem
        For Each lvI As ListViewItem In lstviewST.Items
            If lvI.Tag.Equals(curScheduleTask) Then
                ScheduleTask = True
                listItem = lvI
            End If
        Next
        If ScheduleTask Then
            Return listItem
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the row after the first row whose Tag equals the argument, and Nothing when no row
    ''' matches; if the matching row is last, the loop ends with no next row and the empty
    ''' ListViewItem made at the start is returned.
    ''' </summary>
    Private Function NextItemInListView(ByVal curScheduleTask As ScheduleTask) As ListViewItem
        Dim ScheduleTask As Boolean = False
        Dim listItem As New ListViewItem
        Dim IsNextItem = 0
        For Each lvI As ListViewItem In lstviewST.Items
            If IsNextItem = 1 Then
                listItem = lvI
                Exit For
            End If
            If lvI.Tag.Equals(curScheduleTask) Then
                ScheduleTask = True
            End If
            If ScheduleTask Then
                IsNextItem = 1
            End If
        Next
        If ScheduleTask Then
            Return listItem
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' The rows are the source here: the variable gets a new list rather than clearing the old one,
    ''' so the previous list object is left with its old contents.
    ''' </summary>
    Private Sub RefreshScheduleTaskList()
        ScheduleTaskList = New List(Of Globals.ScheduleTask)

        For Each lvi As ListViewItem In lstviewST.Items
            ScheduleTaskList.Add(lvi.Tag)
        Next

    End Sub

    ''' <summary>
    ''' Leaves EDIT mode keeping the edits: the list is rebuilt from the rows so deletions count,
    ''' rows are renumbered 1 to n, and the result is stored on the device; tempList is not touched.
    ''' </summary>
    Private Sub btnApplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplay.Click

        btnApplay.Enabled = False
        btnApplay.BackColor = btnAdd.BackColor
        btnEdit.BackColor = btnAdd.BackColor
        btnDelete.BackColor = btnAdd.BackColor
        btnEdit.Text = "Edit"
        btnDelete.Enabled = False
        lstviewST.FullRowSelect = False
        mode = ListViewMode.READ
        RefreshScheduleTaskList()
        ListViewDataBind(ScheduleTaskList)
        RCDevice.GetInstance().ScheduleTaskList = ScheduleTaskList

        For Each Lvi As ListViewItem In lstviewST.Items
            Lvi.BackColor = Color.Empty
        Next


    End Sub

    ''' <summary>
    ''' Each keystroke in EDIT mode copies the whole text into the selected task's description and
    ''' its fifth column.
    ''' </summary>
    Private Sub txtDesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDesc.TextChanged
        Dim lwi As New ListViewItem
        If mode = ListViewMode.EDIT Then
            If Not lstviewST.SelectedItems Is Nothing Then
                If lstviewST.SelectedItems.Count > 0 Then
                    lwi = lstviewST.SelectedItems(0)
                    Dim st As ScheduleTask = lwi.Tag
                    st.Description = txtDesc.Text
                    lwi.SubItems(4).Text = st.Description
                End If
            End If
        End If
    End Sub

End Class
