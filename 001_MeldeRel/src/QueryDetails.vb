''' <summary>
''' Edits one query's settings in a dialog: the query comes from ManagerDriverDlg.Tag, its values
''' are copied into the controls, and on Apply or OK they are checked and written back with three
''' generated kdr text sections. The load must run in order: currentQuery is set first, then
''' RefreshData fills the combo boxes (some depend on the current answer format), then LoadQuery
''' selects values, and setting those values raises the change handlers below. Command and
''' expected-result boxes share one path: a TextChanged handler calls ProcessCommandData, which
''' parses the text to bytes, may reformat it with FormatCommandData, and colours the box green,
''' coral or window. CheackData later treats a LightCoral box as invalid. Status combos and the
''' alerts check box write to currentQuery as soon as they change, while other fields are written
''' only by UpdateQuery.
''' </summary>
Public Class QueryDetails

    ' ----------- Private Members ------------
    Dim currentQuery As Globals.Query
    ''' <summary>
    ''' False only while FormatCommandData writes converted text back into a box, so the TextChanged
    ''' handlers can tell that rewrite apart from typing and leave the format radio buttons alone.
    ''' </summary>
    Dim isUserInput As Boolean = True
    ''' <summary>
    ''' Set by ProcessCommandData for the last box it processed; validation in CheackData reads box
    ''' colours instead.
    ''' </summary>
    Dim isValid As Boolean

#Region "------------- DIALOG CONTROL ------------"

    ''' <summary>
    ''' Load the dialog for the right query
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub QueryDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Always open the form in the first tab 
        Dim curentQuery As Globals.Query = ManagerDriverDlg.Tag
        ' The field must be set before LoadQuery, because RefreshData reads currentQuery's answer
        ' format to choose the endian combo items.
        Me.currentQuery = curentQuery
        LoadQuery(curentQuery)
        tabQueryDetails.SelectedTab = TabPage1
    End Sub

    ''' <summary>
    ''' Load the objects and values of this Query
    ''' </summary>
    ''' <param name="query"></param>
    ''' <remarks></remarks>
    Private Sub LoadQuery(ByVal query As Globals.Query)


        ' Moves the alerts group into the alerts tab at run time.
        tabAlerts.Controls.Add(grpAlerts)
        ' Clears the controls and refills every combo's item list, so the FindStringExact lookups
        ' below have items to match.
        RefreshData()
        ' At this point the command box still holds its earlier text; assigning the query command
        ' further down raises txtQueryCmd_TextChanged, which sets these same enabled states again
        ' from the new text.
        If txtQueryCmd.Text = "" Then
            grpExpectedResult.Enabled = False
            grpQueryFormat.Enabled = False
            chbxAlertsEnabled.Enabled = False
            chbxAlertsEnabled.Checked = False
        Else
            grpExpectedResult.Enabled = True
            grpQueryFormat.Enabled = True
            chbxAlertsEnabled.Enabled = True
        End If


        ' POWER queries use the first two expected results as fixed On and Stby names and hide the
        ' alerts group. LAMP_HOUR shows alerts instead of expected results. Any other type leaves
        ' both groups visible with editable names.
        If query.QueryType = QueryType.POWER Then
            txtResName1.Text = "On"
            txtResName2.Text = "Stby"
            txtResName1.Enabled = False
            txtResName2.Enabled = False
            grpExpectedResult.Visible = True
            lblLampAlertsHelp.Visible = False
            ' Moves the hidden lamp help label to the corner, out of the way of the power help
            ' label shown in its place.
            lblLampAlertsHelp.Location = New System.Drawing.Point(1, 1)
            lblPowerAlertsHelp.Visible = True
            grpAlerts.Visible = False
        ElseIf query.QueryType = QueryType.LAMP_HOUR Then
            lblLampAlertsHelp.Visible = True
            lblPowerAlertsHelp.Visible = False
            grpExpectedResult.Visible = False
            grpAlerts.Visible = True

            ' Alerts are read by position, warning at 0 and critical at 1, the same order
            ' UpdateQuery adds them in. With fewer than two alerts the query's alerts are switched
            ' off.
            If query.Alerts IsNot Nothing Then
                If query.Alerts.Count > 1 Then
                    txtWarningAlerts.Text = query.Alerts(0)._value
                    txtCriticalAlerts.Text = query.Alerts(1)._value

                Else
                    query._isAlertsEnabled = False
                    chbxAlertsEnabled.Checked = False

                End If
            Else
                query._isAlertsEnabled = False
                chbxAlertsEnabled.Checked = False
            End If
        Else
            grpAlerts.Visible = True
            lblLampAlertsHelp.Visible = False
            lblPowerAlertsHelp.Visible = False
            grpExpectedResult.Visible = True
            txtResName1.Text = ""
            txtResName2.Text = ""
            txtResName1.Enabled = True
            txtResName2.Enabled = True
            tabAlerts.Show()

        End If


        'Set the maxLampHour
        txtMaxLampHour.Text = query._maxLampHour

        'Load the query name
        lblQueryName.Text = query.QueryName

        'Set the query command
        txtQueryCmd.Text = query.QueryCommand

        'Set the stop value of the query
        txtStopValue.Text = query.QueryFormat.StopValue

        ' Assumes QueryExceptedResult has at least five entries. Each assignment raises the shared
        ' expected-result TextChanged handler, which validates and colours the box.
        txtRes1.Text = query.QueryExceptedResult(0)._commandString
        txtRes2.Text = query.QueryExceptedResult(1)._commandString
        txtRes3.Text = query.QueryExceptedResult(2)._commandString
        txtRes4.Text = query.QueryExceptedResult(3)._commandString
        txtRes5.Text = query.QueryExceptedResult(4)._commandString

        ' Gives every expected result a status object so the ToString calls below have one. A slot
        ' saved with no status selected holds Nothing and is replaced here.
        For i As Integer = 0 To query.QueryExceptedResult.Length - 1

            If query.QueryExceptedResult(i)._CommandStatus Is Nothing Then
                query.QueryExceptedResult(i)._CommandStatus = New Globals.CommandStatus

            End If


        Next

        'Set the Answer Status for each expected answer
        cmbxStatus1.SelectedIndex = cmbxStatus1.FindStringExact(query.QueryExceptedResult(0)._CommandStatus.ToString)
        ' Items are CommandStatus objects, so the match is on their display text. No match gives
        ' -1, which leaves the combo empty.
        cmbxStatus2.SelectedIndex = cmbxStatus2.FindStringExact(query.QueryExceptedResult(1)._CommandStatus.ToString)
        cmbxStatus3.SelectedIndex = cmbxStatus3.FindStringExact(query.QueryExceptedResult(2)._CommandStatus.ToString)
        cmbxStatus4.SelectedIndex = cmbxStatus4.FindStringExact(query.QueryExceptedResult(3)._CommandStatus.ToString)
        cmbxStatus5.SelectedIndex = cmbxStatus5.FindStringExact(query.QueryExceptedResult(4)._CommandStatus.ToString)

        ' SET THE QUERYFORMAT
        'Set the query format begin value
        numBeginByte.Value = query.QueryFormat.Begin

        'Set the ANSWER FORMAT
        cmbxAnswFormat.SelectedIndex = cmbxAnswFormat.FindStringExact(query.QueryFormat.AnswerFormat.ToString)

        ' For BIT the endian combo holds bit numbers 0 to 7, so the stored bit number is put in as
        ' text rather than looked up as an enum name.
        If query.QueryFormat.AnswerFormat = AnswerFormat.BIT Then
            cmbxEndianType.Text = query.QueryFormat._bitNum

        Else
            'Set the Endian type
            cmbxEndianType.SelectedIndex = cmbxEndianType.FindStringExact(query.QueryFormat.EndianType.ToString)
        End If

        'Set the response units 
        cmbxResponseUnits.SelectedIndex = cmbxResponseUnits.FindStringExact(query.QueryFormat.ResponseUnits.ToString)

        'Set the stop filed value
        cmbxStop.SelectedIndex = cmbxStop.FindStringExact(query.QueryFormat.StopF.ToString)

        'SET THE TIME OUT 
        txtTimeOut.Text = Globals.Query._timeOut

        'SET THE  QUERY POLING TIME
        txtQueryPolingTime.Text = Globals.Query._polingTime

        'SET THE ALERT BOX CHECK
        chbxAlertsEnabled.Checked = query._isAlertsEnabled

        ' Selecting the string format raises the radio handler, which rewrites the command and
        ' expected-result boxes in mixed string form. Before this the TextChanged handlers had
        ' cleared all three radio buttons.
        rbnFormatString.Checked = True

        ' This repeats chbxAlertsEnabled_CheckedChanged because assigning Checked its current value raises
        ' no event.
        If chbxAlertsEnabled.Checked Then
            grpAlerts.Enabled = True
            currentQuery._isAlertsEnabled = True
            lblLampAlertsHelp.Enabled = True
            lblPowerAlertsHelp.Enabled = True
        Else
            grpAlerts.Enabled = False
            currentQuery._isAlertsEnabled = False
            lblLampAlertsHelp.Enabled = False
            lblPowerAlertsHelp.Enabled = False
        End If

    End Sub

    ''' <summary>
    '''   Referesh all the data in the application dialogs and data structures and chache to the initial state
    '''   This fnction execute when:
    '''    A) Form load
    '''    B) new device is created and selected
    '''    C) new query is selected
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshData()

        ' Items are cleared before refilling so that repeated loads do not add duplicates.
        cmbxStop.Items.Clear()
        cmbxAnswFormat.Items.Clear()
        cmbxEndianType.Items.Clear()
        cmbxResponseUnits.Items.Clear()
        cmbxStatus1.Items.Clear()
        cmbxStatus2.Items.Clear()
        cmbxStatus3.Items.Clear()
        cmbxStatus4.Items.Clear()
        cmbxStatus5.Items.Clear()
        numBeginByte.Value = 0
        cmbxAnswFormat.Text = ""
        cmbxEndianType.Text = ""
        cmbxResponseUnits.Text = ""
        cmbxStop.Text = ""
        txtStopValue.Text = ""
        lblQueryName.Text = ""
        txtCriticalAlerts.Text = ""
        txtWarningAlerts.Text = ""


        ' Each combo gets its own CommandStatus instance per status. UpdateQuery and
        ' cmbxStatus1_SelectedIndexChanged store SelectedItem directly, so each expected result
        ' holds an object from its own combo.
        For Each status As Globals.Status In [Enum].GetValues(GetType(Globals.Status))
            cmbxStatus1.Items.Add(New Globals.CommandStatus(status))
            cmbxStatus2.Items.Add(New Globals.CommandStatus(status))
            cmbxStatus3.Items.Add(New Globals.CommandStatus(status))
            cmbxStatus4.Items.Add(New Globals.CommandStatus(status))
            cmbxStatus5.Items.Add(New Globals.CommandStatus(status))

        Next


        For Each stop_ As Globals.StopFiled In [Enum].GetValues(GetType(Globals.StopFiled))
            cmbxStop.Items.Add(stop_)
        Next


        For Each answFor As Globals.AnswerFormat In [Enum].GetValues(GetType(Globals.AnswerFormat))
            cmbxAnswFormat.Items.Add(answFor)
        Next

        ' Follows the same rule as cmbxAnswFormat_SelectedIndexChanged: bit numbers 0 to 7 for
        ' BIT, endian enum values otherwise.
        If currentQuery.QueryFormat.AnswerFormat = AnswerFormat.BIT Then
            For bitNum As Integer = 0 To 7
                cmbxEndianType.Items.Add(bitNum)
            Next
        Else
            For Each ef As Globals.EndainType In [Enum].GetValues(GetType(Globals.EndainType))
                cmbxEndianType.Items.Add(ef)
            Next
        End If


        For Each rep As Globals.ResponseUnits In [Enum].GetValues(GetType(Globals.ResponseUnits))
            cmbxResponseUnits.Items.Add(rep)
        Next


    End Sub

#End Region

#Region "--------------- DATA UPDATE ROUTINES ---------------"
    ''' <summary>
    ''' Update data when apply has pressed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' The button is disabled whatever UpdateQuery returns. Any later edit re-enables it
        ' through the change handlers.
        UpdateQuery()
        btnApply.Enabled = False
    End Sub

    ''' <summary>
    ''' Collect all the data from the dialog box and update the data structures
    ''' </summary>
    ''' <remarks></remarks>
    Private Function UpdateQuery() As Boolean

        ' On failure CheackData has already shown a message, and nothing in currentQuery is
        ' changed by this method.
        If Not CheackData() Then
            Return False
        End If

        ' A lamp-hour query needs both thresholds to build alerts. If either box is empty alerts
        ' are switched off and the old Alerts list is kept unchanged.
        If currentQuery.QueryType = QueryType.LAMP_HOUR Then
            If txtWarningAlerts.Text = "" Or txtCriticalAlerts.Text = "" Then
                currentQuery._isAlertsEnabled = False

            Else
                ' Warning is added before critical because LoadQuery reads index 0 as warning and
                ' 1 as critical.
                Dim warningTmp As New Globals.Alerts
                Dim critcalTmp As New Globals.Alerts
                warningTmp._sevirity = AlertsSevirity.WARNING
                warningTmp._value = txtWarningAlerts.Text

                critcalTmp._sevirity = AlertsSevirity.CRITICAL
                critcalTmp._value = txtCriticalAlerts.Text

                'Clear the allerts list
                currentQuery.Alerts = New List(Of Globals.Alerts)
                'Set the alerts values
                currentQuery.Alerts.Add(warningTmp)
                currentQuery.Alerts.Add(critcalTmp)

                ' Only when both thresholds exist can the check box turn alerts on for a lamp-hour
                ' query.
                currentQuery._isAlertsEnabled = chbxAlertsEnabled.Checked

            End If
        Else
            currentQuery._isAlertsEnabled = chbxAlertsEnabled.Checked
        End If

        ' Set the query name
        currentQuery.QueryName = lblQueryName.Text
        ' Set the query Command
        currentQuery.QueryCommand = txtQueryCmd.Text
        'Set the Excepted result of the query
        currentQuery.QueryExceptedResult(0)._commandString = txtRes1.Text
        ' These overwrite all five expected results. This is the same fixed count of five that
        ' LoadQuery relies on.
        currentQuery.QueryExceptedResult(1)._commandString = txtRes2.Text
        currentQuery.QueryExceptedResult(2)._commandString = txtRes3.Text
        currentQuery.QueryExceptedResult(3)._commandString = txtRes4.Text
        currentQuery.QueryExceptedResult(4)._commandString = txtRes5.Text

        'Set the status of the idem answer result
        currentQuery.QueryExceptedResult(0)._CommandStatus = cmbxStatus1.SelectedItem
        ' A combo with no selection stores Nothing. LoadQuery replaces it with a new CommandStatus
        ' on the next load.
        currentQuery.QueryExceptedResult(1)._CommandStatus = cmbxStatus2.SelectedItem
        currentQuery.QueryExceptedResult(2)._CommandStatus = cmbxStatus3.SelectedItem
        currentQuery.QueryExceptedResult(3)._CommandStatus = cmbxStatus4.SelectedItem
        currentQuery.QueryExceptedResult(4)._CommandStatus = cmbxStatus5.SelectedItem

        'Se the max lamphour
        currentQuery._maxLampHour = txtMaxLampHour.Text

        ''PARSE QUERYFORMAT
        'Set Begin value
        currentQuery.QueryFormat.Begin = Convert.ToInt32(numBeginByte.Value)

        'Set the Stop value
        currentQuery.QueryFormat.StopF = CType(cmbxStop.SelectedItem, StopFiled)

        'Set the stop string Value
        currentQuery.QueryFormat.StopValue = txtStopValue.Text


        ' The answer format must be stored before the branch below, which decides whether the
        ' endian combo holds a bit number or an endian type.
        currentQuery.QueryFormat.AnswerFormat = CType(cmbxAnswFormat.SelectedItem, AnswerFormat)

        If currentQuery.QueryFormat.AnswerFormat = AnswerFormat.BIT Then
            currentQuery.QueryFormat._bitNum = cmbxEndianType.SelectedItem
        Else
            currentQuery.QueryFormat.EndianType = cmbxEndianType.SelectedItem
        End If

        currentQuery.QueryFormat.ResponseUnits = cmbxResponseUnits.SelectedItem

        'Set the Hex string 
        currentQuery.QueryFormat._kdrString = generateQueryString(currentQuery.QueryFormat)
        currentQuery._queryExpectedResultKdrString = getExpectedResultKdrString(currentQuery, currentQuery.QueryExceptedResult)
        currentQuery._queryGeneralSettingsKdrString = getGeneralSettingsKdrString(currentQuery)


        'The following are Hard codded until they are confirmed and opened to the customer
        Globals.Query._polingTime = 30
        ' These shared values are overwritten on every successful update, for all queries,
        ' whatever the time-out and polling boxes hold.
        Globals.Query._timeOut = 5

        Return True
    End Function

    ''' <summary>
    '''   gets the current query Kdr String
    ''' </summary>
    ''' <returns>the string of the General Kdr String</returns>
    ''' <remarks></remarks>
    Public Function getGeneralSettingsKdrString(ByVal currentQ As Globals.Query) As String
        ' For example, a max lamp hour of 2000 gives "[GENERAL_SETTINGS]" and "Max Lamp
        ' Hour=2000", each followed by CR LF.
        Dim resString As String
        'Generate the general settings kdr section

        resString = "[GENERAL_SETTINGS]" & vbCrLf
        resString &= "Max Lamp Hour=" & currentQ._maxLampHour & vbCrLf
        Return resString
    End Function

    ''' <summary>
    '''   gets the current query Kdr String
    ''' </summary>
    ''' <returns>the string of the ExceptedResult Kdr String</returns>
    ''' <remarks></remarks>
    Public Function getExpectedResultKdrString(ByVal currentQ As Globals.Query, ByVal exResult As Globals.ExceptedResult()) As String
        ' counter follows the position in exResult, but each row's text comes from the matching
        ' form controls. The array only sets how many cases run, and positions past 4 add nothing.
        Dim counter As Integer = 0
        Dim resString As String = "[__POWER_STATUS_T]" & vbCrLf
        Dim tmpString As String = ""
        ' Only POWER queries produce rows. Every other type falls through with tmpString empty and
        ' returns String.Empty.
        If currentQ.QueryType = QueryType.POWER Then

            Dim res As Globals.ExceptedResult
            For Each res In exResult

                Select Case counter
                    Case 0
                        ' A row is written only when both its name and its value are filled, as
                        ' "ShortName,Name=value" with the value shown as decimal bytes. For these
                        ' rows CheackData has already required a selected status, so the cast is
                        ' not applied to an empty selection.
                        If txtResName1.Text <> "" AndAlso txtRes1.Text <> "" Then

                            tmpString &= CType(cmbxStatus1.SelectedItem, Globals.CommandStatus).ShortName & "," & txtResName1.Text & "=" & CommandDataStringInDec(txtRes1.Text) & vbCrLf
                        End If

                    Case 1
                        If txtResName2.Text <> "" AndAlso txtRes2.Text <> "" Then

                            tmpString &= CType(cmbxStatus2.SelectedItem, Globals.CommandStatus).ShortName & "," & txtResName2.Text & "=" & CommandDataStringInDec(txtRes2.Text) & vbCrLf
                        End If
                    Case 2
                        If txtResName3.Text <> "" AndAlso txtRes3.Text <> "" Then

                            tmpString &= CType(cmbxStatus3.SelectedItem, Globals.CommandStatus).ShortName & "," & txtResName3.Text & "=" & CommandDataStringInDec(txtRes3.Text) & vbCrLf

                        End If
                    Case 3
                        If txtResName4.Text <> "" AndAlso txtRes4.Text <> "" Then

                            tmpString &= CType(cmbxStatus4.SelectedItem, Globals.CommandStatus).ShortName & "," & txtResName4.Text & "=" & CommandDataStringInDec(txtRes4.Text) & vbCrLf
                        End If
                    Case 4
                        If txtResName5.Text <> "" AndAlso txtRes5.Text <> "" Then

                            tmpString &= CType(cmbxStatus5.SelectedItem, Globals.CommandStatus).ShortName & "," & txtResName5.Text & "=" & CommandDataStringInDec(txtRes5.Text) & vbCrLf

                        End If


                End Select

                counter += 1
            Next
        End If

        ' The section header is added only when at least one row was written. With no rows the
        ' result is empty and no header appears.
        If tmpString <> "" Then tmpString = resString & tmpString Else Return String.Empty


        Return tmpString
    End Function
    ''' <summary>
    ''' From the query format it creates the kdr string for the query format
    ''' </summary>
    ''' <param name="_queryFormat"></param>
    ''' <remarks></remarks>
    Public Function generateQueryString(ByVal _queryFormat As Globals.QueryFormat) As String
        Dim res As String
        ' Builds a comma-separated line of Begin, stop type, stop value, answer format, endian
        ' type or bit number, and units. For example, Begin 3, BY_LENGTH, stop value 2, HEX,
        ' LITTLE_ENDIAN and SECONDS give 3,"L",2,"H","L","S".
        res = _queryFormat.Begin & ","


        Select Case _queryFormat.StopF

            Case StopFiled.BY_CHAR
                res = res & """C"""
            Case StopFiled.BY_LENGTH
                res = res & """L"""
            Case StopFiled.END_OF_RES
                res = res & """E"""
        End Select

        ' An empty stop value is set to "0" before it is written, so the field between the commas
        ' is never blank.
        If _queryFormat.StopValue = "" Then
            _queryFormat.StopValue = "0"
        End If
        res = res & "," & _queryFormat.StopValue & ","


        Select Case _queryFormat.AnswerFormat
            Case AnswerFormat.ASCII
                res = res & """A"","
            Case AnswerFormat.BINARY
                res = res & """B"","
            Case AnswerFormat.BIT
                res = res & """T"","
            Case AnswerFormat.HEX
                res = res & """H"","
        End Select
        ' For BIT the bit number is read again from the endian combo's text, where the combo holds
        ' bit numbers, and written unquoted. Other formats write a quoted endian letter.
        If _queryFormat.AnswerFormat = AnswerFormat.BIT Then

            _queryFormat._bitNum = cmbxEndianType.Text
            res = res & _queryFormat._bitNum & ","
        Else

            Select Case _queryFormat.EndianType
                Case EndainType.BIG_ENDIAN
                    res = res & """B"","
                Case EndainType.LITTLE_ENDIAN
                    res = res & """L"","
            End Select
        End If


        ' An enum value that matches no case adds nothing, leaving the line ending after the
        ' previous comma.
        Select Case _queryFormat.ResponseUnits
            Case ResponseUnits.HOUR
                res = res & """H"""
            Case ResponseUnits.MINUTES
                res = res & """M"""
            Case ResponseUnits.SECONDS
                res = res & """S"""
            Case ResponseUnits.NONE
                res = res & """N"""
            Case ResponseUnits.USE_LOOKUP_TABLE
                res = res & """T"""
        End Select


        Return res
    End Function
    ''' <summary>
    '''   Check the consistency of the  Data
    ''' </summary>
    ''' <returns>True :If the data is consisntent,
    '''          False:Otherwise  ( the error message is displayed to the user as well) </returns>
    ''' <remarks></remarks>
    Private Function CheackData() As Boolean
        'Check the validation of the query command
        If txtQueryCmd.BackColor = Color.LightCoral Then
            ' Validity comes from the background colour that ProcessCommandData sets, so each
            ' check depends on that handler having run for the box. The first failing check shows
            ' its message and stops.
            MsgBox("Wrong data in query command filed, please enter a valid value. ")
            Return False
        End If


        'Check the validation of the expected result 1
        If txtRes1.BackColor = Color.LightCoral Then
            MsgBox("Wrong data in expected result 1 filed, please enter a valid value. ")
            Return False
        End If

        'Check the validation of the expected result 2
        If txtRes2.BackColor = Color.LightCoral Then
            MsgBox("Wrong data in expected result 2 filed, please enter a valid value. ")
            Return False
        End If

        'Check the validation of the expected result 3
        If txtRes3.BackColor = Color.LightCoral Then
            MsgBox("Wrong data in expected result 3 filed, please enter a valid value. ")
            Return False
        End If

        'Check the validation of the expected result 4
        If txtRes4.BackColor = Color.LightCoral Then
            MsgBox("Wrong data in expected result 4 filed, please enter a valid value. ")
            Return False
        End If

        'Check the validation of the expected result 5
        If txtRes5.BackColor = Color.LightCoral Then
            MsgBox("Wrong data in expected result 5 filed, please enter a valid value. ")
            Return False
        End If

        'Check the validation of the stop
        If txtStopValue.BackColor = Color.LightCoral Then
            MsgBox("Wrong data in stop value filed, please enter a valid value. ")
            Return False
        End If

        'Check that every filled expected result has a status selected
        If currentQuery.QueryType = QueryType.POWER AndAlso ((txtResName1.Text <> "" AndAlso txtRes1.Text <> "" AndAlso cmbxStatus1.SelectedItem Is Nothing) OrElse (txtResName2.Text <> "" AndAlso txtRes2.Text <> "" AndAlso cmbxStatus2.SelectedItem Is Nothing) OrElse (txtResName3.Text <> "" AndAlso txtRes3.Text <> "" AndAlso cmbxStatus3.SelectedItem Is Nothing) OrElse (txtResName4.Text <> "" AndAlso txtRes4.Text <> "" AndAlso cmbxStatus4.SelectedItem Is Nothing) OrElse (txtResName5.Text <> "" AndAlso txtRes5.Text <> "" AndAlso cmbxStatus5.SelectedItem Is Nothing)) Then
            ' For POWER queries, any row that would be written to the kdr section must have a
            ' status. Otherwise getExpectedResultKdrString would cast an empty selection.
            MsgBox("Please select a status for every filled expected result.")
            Return False
        End If

        'Check the alerts 
        If chbxAlertsEnabled.Checked And currentQuery.QueryType = QueryType.LAMP_HOUR Then
            ' With alerts checked on a lamp-hour query, the warning, critical and max-lamp-hour
            ' boxes must all be filled.
            If txtWarningAlerts.Text = "" Then
                MsgBox("Please fill all the alert details(Warning filed is empty)")
                Return False
            End If
            If txtCriticalAlerts.Text = "" Then
                MsgBox("Please fill all the alert details(Critical filed is empty)")
                Return False

            End If
            If txtMaxLampHour.Text = "" Then
                MsgBox("Please fill all the alert details(Max lamp hour filed is empty)")
                Return False
            End If

            'Check if all the excepted result are empty
        ElseIf cmbxResponseUnits.Text.Contains("TABLE") And txtQueryCmd.Text <> "" And (txtRes1.Text = "" And txtRes2.Text = "" And txtRes3.Text = "" And txtRes4.Text = "" And txtRes5.Text = "") Then
            ' Reached only when the alerts branch above does not apply. A lookup-table response
            ' (the only units name containing "TABLE") with a command set needs at least one
            ' expected result.
            MsgBox("Please fill at least one expected result filed.")
            Return False

        End If
        Return True


    End Function


    ''' <summary>
    ''' Accept only Char that display on the screen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtStopValue_KeyPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStopValue.KeyPress

        ' Every key is rejected unless cleared below. In by-length mode only keys whose text lies
        ' from "0" to "9", or backspace (byte 8), get through. Other stop modes accept any key.
        e.Handled = True
        Dim b() As Byte = System.Text.Encoding.ASCII.GetBytes(CType(e.KeyChar, String))

        If cmbxStop.SelectedItem = Globals.StopFiled.BY_LENGTH Then
            If (CType(e.KeyChar, String) >= Hex(0) And CType(e.KeyChar, String) <= Hex(9)) Or b(0) = 8 Then
                e.Handled = False
            End If
        Else
            e.Handled = False
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Enbable to select BIT only there selected 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbxAnswFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbxAnswFormat.SelectedIndexChanged
        ' Changing the answer format refills the endian combo with bit numbers or endian types and
        ' selects the first one, so the previous endian or bit choice is not kept.
        Panel1.Visible = False

        'Refresh the cmbxEndianType
        cmbxEndianType.Items.Clear()

        If Not cmbxAnswFormat.SelectedItem = Globals.AnswerFormat.BIT Then

            For Each ef As Globals.EndainType In [Enum].GetValues(GetType(Globals.EndainType))

                cmbxEndianType.Items.Add(ef)
            Next

        Else

            For bitNum As Integer = 0 To 7
                cmbxEndianType.Items.Add(bitNum)
            Next


        End If

        cmbxEndianType.SelectedIndex = 0

    End Sub

    Private Sub txtQueryCmd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQueryCmd.TextChanged


        ' Typing clears all three format radio buttons, so FormatCommandData returns early and
        ' leaves the typed text unconverted. Rewrites made by FormatCommandData itself keep
        ' isUserInput False and skip this.
        If isUserInput Then
            rbnFormatDecimal.Checked = False
            rbnFormatHex.Checked = False
            rbnFormatString.Checked = False
        End If

        ' With no command, the expected-result and format groups are disabled and alerts are
        ' switched off, which also reaches currentQuery through chbxAlertsEnabled_CheckedChanged.
        If txtQueryCmd.Text = "" Then
            grpExpectedResult.Enabled = False
            grpQueryFormat.Enabled = False
            chbxAlertsEnabled.Checked = False
            chbxAlertsEnabled.Enabled = False
        Else
            grpExpectedResult.Enabled = True
            grpQueryFormat.Enabled = True
            chbxAlertsEnabled.Enabled = True
        End If


        ProcessCommandData(sender)

        btnApply.Enabled = True
    End Sub

    ''' <summary>
    '''     Process the query:
    '''          1) Change query string in respect to user input value
    '''          2) Validate the query string
    '''          3) Display the query string according to the users choice
    ''' </summary>
    ''' <param name="txtBox"> the textbox where the user input the query string</param>
    ''' <remarks></remarks>
    Private Sub ProcessCommandData(ByVal txtBox As TextBox)

        ' Parses the box text to bytes, applies a size limit, reformats the text, then colours the
        ' box. CheackData reads that colour later.
        Dim commandBytes() As Byte = Nothing
        isValid = False
        ' get the query string from the user
        Dim userQueryString As String = txtBox.Text

        lblInfo.Text = ""
        lblInfo.Visible = False


        'Convert the query from what ever format the user input to Bytes array
        commandBytes = CommandDataToBytes(userQueryString)


        If Not commandBytes Is Nothing Then
            ' The stop box is recognised by its control name. It may hold one byte only, and other
            ' boxes at most 400. Going over the limit is treated the same as unparseable text.
            If txtBox.Name.Contains("Stop") Then
                If commandBytes.Length > 1 Then
                    lblInfo.Visible = True
                    lblInfo.Text = "Stop value should be one char only."
                    commandBytes = Nothing
                End If
            Else
                If (commandBytes.Length > 400) Then
                    commandBytes = Nothing

                End If
            End If

        End If
        'Display the query string according to the users choice
        FormatCommandData(txtBox)


        ' An empty box counts as valid and gets the plain window colour. Unparseable or oversized
        ' text gets LightCoral, and anything else LightGreen.
        If String.IsNullOrEmpty(userQueryString) Then
            isValid = True
            txtBox.BackColor = Color.FromName("Window")

        ElseIf commandBytes Is Nothing Then
            If txtBox.Name.Contains("Stop") Then
                lblInfo.Visible = True
                lblInfo.Text = "Stop value should be one char only."
            End If
            isValid = False
            txtBox.BackColor = Color.LightCoral


        Else
            isValid = True
            txtBox.BackColor = Color.LightGreen
        End If

    End Sub


    Public Function CommandDataStringInDec(ByVal commandStr As String) As String

        ' Used for kdr values: the mixed-format text is parsed to bytes, then written out as
        ' decimal.
        Return Globals.BytesVectorToDecimal(CommandDataToBytes(commandStr))


    End Function

    ''' <summary>
    ''' Converts the Query string to bytes
    ''' </summary>
    ''' <param name="commandStr">the Query string to convert</param>
    ''' <returns>this function return:
    '''        A) Array of bytes 
    '''        B) Nothing , in the case the commandStr are not valid
    ''' </returns>
    ''' <remarks></remarks>
    Private Function CommandDataToBytes(ByVal commandStr As String) As Byte()

        Dim res As Byte()
        ' The same parser is used in FormatCommandData, so what validates here is also what gets
        ' reformatted.
        res = Drivers.GetInstance().MixList2Bytes(commandStr, False)

        Return res
    End Function

    ''' <summary>
    ''' Display the query string according to the users choice , Gets the data as Bytes array and display the according to the user choice
    ''' </summary>
    ''' <param name="txtBox"> the textbox where the user input the query string</param>
    ''' <remarks></remarks>
    Private Sub FormatCommandData(ByVal txtBox As TextBox)

        Dim cmdFormat As String
        ' get the string format that the user wants
        If rbnFormatHex.Checked Then
            cmdFormat = "HEX"
        ElseIf rbnFormatDecimal.Checked Then
            cmdFormat = "DECIMAL"
        ElseIf rbnFormatString.Checked Then
            cmdFormat = "STRING"
        Else
            Return
        End If
        Dim userQueryString As String = txtBox.Text


        Dim commandBytes() As Byte = Nothing

        ' Empty or unparseable text is left untouched, so the user's wrong input stays visible
        ' next to its coral colour.
        If userQueryString = "" Then

            Return
        End If

        commandBytes = Drivers.GetInstance().MixList2Bytes(userQueryString, False)

        If commandBytes Is Nothing Then
            Return
        End If

        ' Setting Text raises the box's TextChanged handler. The flag keeps that handler from
        ' clearing the radio buttons that caused this rewrite.
        isUserInput = False

        If (cmdFormat = "HEX") Then
            txtBox.Text = Globals.BytesVectorToHex(commandBytes)
        ElseIf (cmdFormat = "DECIMAL") Then
            txtBox.Text = Globals.BytesVectorToDecimal(commandBytes)
        ElseIf (cmdFormat = "STRING") Then
            txtBox.Text = Globals.BytesVectorToMix(commandBytes)
        End If

        isUserInput = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The dialog stays open when validation fails, and CheackData has already shown why.
        If UpdateQuery() Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all five expected-result boxes. Each goes through the same validation and
    ''' colouring as the command box.
    ''' </summary>
    Private Sub txtRes1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRes5.TextChanged, txtRes4.TextChanged, txtRes3.TextChanged, txtRes2.TextChanged, txtRes1.TextChanged
        If isUserInput Then
            rbnFormatDecimal.Checked = False
            rbnFormatHex.Checked = False
            rbnFormatString.Checked = False
        End If

        ProcessCommandData(sender)
        btnApply.Enabled = True
    End Sub
    ''' <summary>
    ''' Change the format in all the dialog
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rbnFormatHex_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnFormatHex.CheckedChanged, rbnFormatString.CheckedChanged, rbnFormatDecimal.CheckedChanged

        ' Reformats every box except the stop value into the newly chosen format. Each call does
        ' nothing if no radio button is checked.
        FormatCommandData(txtQueryCmd)
        FormatCommandData(txtRes1)
        FormatCommandData(txtRes2)
        FormatCommandData(txtRes3)
        FormatCommandData(txtRes4)
        FormatCommandData(txtRes5)

    End Sub

    Private Sub Label14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closes without UpdateQuery. Changes already written to currentQuery by the status combos
        ' and the alerts check box stay in place.
        Me.Close()
    End Sub

    Private Sub cmbxStop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbxStop.SelectedIndexChanged
        ' The panel is shown for char stop mode. Other modes leave it as it is here, and several
        ' other handlers hide it.
        If cmbxStop.Text.Contains("CHAR") Then
            Panel1.Visible = True
        End If
    End Sub

    Private Sub txtStopValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStopValue.TextChanged
        ' In char mode the stop value goes through ProcessCommandData, which limits it to one
        ' byte. Other modes accept up to five characters instead.
        If cmbxStop.Text.Contains("CHAR") Then
            Panel1.Visible = True
            If isUserInput Then
                rbnFormatDecimal.Checked = False
                rbnFormatHex.Checked = False
                rbnFormatString.Checked = False
            End If

            ProcessCommandData(sender)
        Else
            ' Outside char mode the stop value skips ProcessCommandData, so its colour is reset to
            ' the window colour here.
            txtStopValue.BackColor = Color.FromName("Window")
            txtStopValue.MaxLength = 5
            Panel1.Visible = False
        End If
    End Sub

    Private Sub numBeginByte_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numBeginByte.ValueChanged
        Panel1.Visible = False
    End Sub

    Private Sub cmbxEndianType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbxEndianType.SelectedIndexChanged
        Panel1.Visible = False
    End Sub

    Private Sub cmbxResponseUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbxResponseUnits.SelectedIndexChanged
        Panel1.Visible = False
        ' The expected-result group is shown only for lookup-table responses.
        If cmbxResponseUnits.SelectedItem = Globals.ResponseUnits.USE_LOOKUP_TABLE Then
            grpExpectedResult.Visible = True

        Else
            grpExpectedResult.Visible = False
        End If
    End Sub

    Private Sub chbxAlertsEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbxAlertsEnabled.CheckedChanged
        If chbxAlertsEnabled.Checked Then
            grpAlerts.Enabled = True
            ' Writes straight into currentQuery, so the change takes effect before Apply or OK.
            currentQuery._isAlertsEnabled = True
            lblLampAlertsHelp.Enabled = True
            lblPowerAlertsHelp.Enabled = True
        Else
            grpAlerts.Enabled = False
            currentQuery._isAlertsEnabled = False
            lblLampAlertsHelp.Enabled = False
            lblPowerAlertsHelp.Enabled = False
        End If
    End Sub

    Private Sub txQueryPolingTime_KeyPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtQueryPolingTime.KeyPress
        e.Handled = True
        Dim b() As Byte = System.Text.Encoding.ASCII.GetBytes(CType(e.KeyChar, String))

        ' Filtering here depends on the stop combo: digits and backspace only while it is
        ' BY_LENGTH, any key otherwise.
        If cmbxStop.SelectedItem = Globals.StopFiled.BY_LENGTH Then
            If (CType(e.KeyChar, String) >= Hex(0) And CType(e.KeyChar, String) <= Hex(9)) Or b(0) = 8 Then
                e.Handled = False
            End If
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub txtTimeOut_KeyPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTimeOut.KeyPress
        e.Handled = True
        Dim b() As Byte = System.Text.Encoding.ASCII.GetBytes(CType(e.KeyChar, String))

        ' Uses the same stop-combo-dependent filter as the polling-time box.
        If cmbxStop.SelectedItem = Globals.StopFiled.BY_LENGTH Then
            If (CType(e.KeyChar, String) >= Hex(0) And CType(e.KeyChar, String) <= Hex(9)) Or b(0) = 8 Then
                e.Handled = False
            End If
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub txtWarningAlerts_KeyPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCriticalAlerts.KeyPress, txtWarningAlerts.KeyPress, txtMaxLampHour.KeyPress
        e.Handled = True
        Dim b() As Byte = System.Text.Encoding.ASCII.GetBytes(CType(e.KeyChar, String))

        ' The two thresholds and max lamp hour accept only keys whose text lies from "0" to "9",
        ' plus backspace, whatever the stop mode.
        If (CType(e.KeyChar, String) >= Hex(0) And CType(e.KeyChar, String) <= Hex(9)) Or b(0) = 8 Then
            e.Handled = False
        End If
    End Sub

    Private Sub rbRes1Sevirity1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbxStatus1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbxStatus1.SelectedIndexChanged, cmbxStatus2.SelectedIndexChanged, cmbxStatus3.SelectedIndexChanged, cmbxStatus4.SelectedIndexChanged, cmbxStatus5.SelectedIndexChanged
        ' One handler serves all five status combos and picks the expected result by control name.
        ' It writes straight into currentQuery, and also runs while LoadQuery sets the selections.
        Dim senderName As String = CType(sender, ComboBox).Name

        Select Case senderName

            Case "cmbxStatus1"
                currentQuery.QueryExceptedResult(0)._CommandStatus = cmbxStatus1.SelectedItem

            Case "cmbxStatus2"
                currentQuery.QueryExceptedResult(1)._CommandStatus = cmbxStatus2.SelectedItem

            Case "cmbxStatus3"
                currentQuery.QueryExceptedResult(2)._CommandStatus = cmbxStatus3.SelectedItem

            Case "cmbxStatus4"
                currentQuery.QueryExceptedResult(3)._CommandStatus = cmbxStatus4.SelectedItem

            Case "cmbxStatus5"
                currentQuery.QueryExceptedResult(4)._CommandStatus = cmbxStatus5.SelectedItem

        End Select

        btnApply.Enabled = True
    End Sub

    Private Sub txtResName1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtResName5.TextChanged, txtResName4.TextChanged, txtResName3.TextChanged, txtResName2.TextChanged, txtResName1.TextChanged
        ' Any name edit only marks the dialog as changed. Names are read from the controls when
        ' the kdr text is built.
        btnApply.Enabled = True
    End Sub

    Private Sub tabQueryDetails_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabQueryDetails.SelectedIndexChanged
        ' Switching tabs also marks the dialog as changed.
        btnApply.Enabled = True
    End Sub
End Class
