Imports System.ComponentModel

Imports MGPLAYOUTLib

Partial Public Class FormBA
    Inherits Form
    Private m_objPlayout As CoMGPlayoutClass
    Private m_playlist As ListView
    Private m_breaksMode As Boolean

    Public Sub New()
        '
        ' The Me.InitializeComponent call is required for Windows Forms designer support.
        '
        components = Nothing
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' The parameterless constructor leaves both fields Nothing, and Load then skips the handler
    ''' hookup.
    ''' </summary>
    Public Sub New(playout As CoMGPlayoutClass, playlist As ListView)
        components = Nothing
        Me.InitializeComponent()
        m_objPlayout = playout
        m_playlist = playlist
    End Sub

    Private Sub FormBA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If m_playlist IsNot Nothing Then
            AddHandler m_playlist.SelectedIndexChanged, AddressOf m_playlist_SelectedIndexChanged
            ' GotFocus also reloads, so returning to the playlist re-reads data even when the
            ' selection is unchanged.
            AddHandler m_playlist.GotFocus, AddressOf m_playlist_SelectedIndexChanged
        End If
    End Sub

    Private Sub m_playlist_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        GetBreaksOrSchedule()
        GetCGProps()
    End Sub

    ''' <summary>
    ''' The selection decides the mode. A selected item shows its breaks, and no selection (-1)
    ''' shows the channel schedule.
    ''' </summary>
    Private Sub GetBreaksOrSchedule()
        Try
            Dim cnt As Integer = 0
            Dim dblTime As Double = 0
            Dim nRepeat As Integer = 0
            Dim dblInterval As Double = 0

            Dim eventType As String = String.Empty
            Dim eventParam As String = String.Empty

            Dim nFileIndex As Integer = 0
            Dim strFileName As String = String.Empty

            Dim nIndex As Integer = getCurrentFile()
            If nIndex <> -1 Then
                ' BREACKS MODE
                m_breaksMode = True

                dataGridBreacs.Rows.Clear()
                UpdateControlsBreaksOrSchedule()

                Try
                    m_objPlayout.BreaksGetCount(nIndex, cnt)
                    For i As Integer = 0 To cnt - 1
                        m_objPlayout.BreaksGet(nIndex, i, dblTime, nRepeat, dblInterval, eventType, eventParam)
                        ' For "break" events a numeric parameter is a playlist file index, and its
                        ' name fills the fifth column. Any other event, or an index outside the
                        ' list, leaves that column blank.
                        If eventType = "break" AndAlso Integer.TryParse(eventParam, nFileIndex) AndAlso nFileIndex >= 0 AndAlso nFileIndex < m_playlist.Items.Count Then
                            m_objPlayout.GetFileName(nFileIndex, strFileName)
                            ' Values must follow the column order built in
                            ' UpdateControlsBreaksOrSchedule. Breaks rows have five cells and
                            ' schedule rows have four.
                            dataGridBreacs.Rows.Add(dblTime, dblInterval, eventType, eventParam, strFileName)
                        Else
                            dataGridBreacs.Rows.Add(dblTime, dblInterval, eventType, eventParam, "")
                        End If
                    Next
                Catch
                End Try
            Else
                ' SCHEDULE MODE
                Dim nScheduleCount As Integer = 0
                Dim mgTimeNext As MG_DATETIME

                m_breaksMode = False

                dataGridBreacs.Rows.Clear()
                UpdateControlsBreaksOrSchedule()
                ' This call is outside the inner Try, so if it fails the grid stays empty under
                ' the schedule columns.
                m_objPlayout.ScheduleGetCount(nScheduleCount)
                ' for looping through the schedule to get the schedule date and time
                Try
                    For i As Integer = 0 To nScheduleCount - 1
                        m_objPlayout.ScheduleGet(i, mgTimeNext, nRepeat, dblInterval, eventType, eventParam)
                        ' Parts are not zero-padded, for example 9:5:0. Str2MGTime reads this text
                        ' back on save.
                        dataGridBreacs.Rows.Add(String.Format("{0}:{1}:{2}", mgTimeNext.nHour, mgTimeNext.nMinute, mgTimeNext.nSecond), dblInterval, eventType, eventParam)
                    Next
                Catch
                End Try
            End If
        Catch error1 As Exception

        End Try
    End Sub

    Private Sub GetCGProps()
        Try
            Dim cgCount As Integer = 0
            Dim nextCgCount As Integer = 0


            Dim propName As String = String.Empty
            Dim propValue As String = String.Empty
            Dim propValueComposite As String = String.Empty

            Dim nIndex As Integer = getCurrentFile()
            ' With an empty playlist the grid is not cleared and keeps its previous rows.
            If Me.m_playlist.Items.Count > 0 Then
                Me.dataGridCGProps.Rows.Clear()

                ' An empty prefix counts the item's own properties, and "next" counts those kept
                ' under "next".
                m_objPlayout.GetFilePropsCount(nIndex, "", cgCount)
                m_objPlayout.GetFilePropsCount(nIndex, "next", nextCgCount)

                For i As Integer = 0 To cgCount - 1
                    m_objPlayout.GetFilePropsByIndex(nIndex, "", i, propName, propValue)
                    ' only if name of the property is not equal to "next", this is required to avoid duplication of "next" in the grid
                    If Not propName = "next" Then
                        ' row contains a cell for each property
                        Dim dataGridViewRow As DataGridViewRow = New DataGridViewRow()
                        dataGridViewRow.CreateCells(Me.dataGridCGProps)

                        ' set the cell values for each row
                        dataGridViewRow.Cells(0).Value = propName
                        dataGridViewRow.Cells(1).Value = propValue

                        ' GetFileProps takes a property in the form
                        ' cg-item-propname::cg-field-propname
                        For index As Integer = 2 To dataGridCGProps.Columns.Count - 1
                            ' Column header texts double as property names, so renaming a header
                            ' changes what is read and written. Example: property "cg1" and column
                            ' "cg-time-in" query "cg1::cg-time-in".
                            propValueComposite = propName & "::" & dataGridCGProps.Columns(index).HeaderText
                            m_objPlayout.GetFileProps(nIndex, propValueComposite, propValue)
                            dataGridViewRow.Cells(index).Value = propValue
                        Next
                        Me.dataGridCGProps.Rows.Add(dataGridViewRow)
                    End If
                Next

                ' same logic as above but this is for "next"
                ' this is required to get the different properties prefixed by "next" as they wont be returned by
                '   m_objPlayout.GetFilePropsByIndex(nIndex, "", i, propName, propValue)
                ' AND
                ' here if suppose the property belong to cg-item= "cg1", "next::cg1" would be shown in the grig to avoid confusion with the "cg1" property without "next"
                For j As Integer = 0 To nextCgCount - 1
                    m_objPlayout.GetFilePropsByIndex(nIndex, "next", j, propName, propValue)
                    ' This prefixed name is also what SetCGProps later writes back as the property
                    ' name. That keeps "next::cg1" apart from "cg1".
                    propName = "next::" & propName

                    Dim dataGridViewRow As DataGridViewRow = New DataGridViewRow()
                    dataGridViewRow.CreateCells(Me.dataGridCGProps)

                    ' set the cell values for each row
                    dataGridViewRow.Cells(0).Value = propName
                    dataGridViewRow.Cells(1).Value = propValue

                    For index As Integer = 2 To dataGridCGProps.Columns.Count - 1
                        propValueComposite = propName & "::" & dataGridCGProps.Columns(index).HeaderText
                        m_objPlayout.GetFileProps(nIndex, propValueComposite, propValue)
                        dataGridViewRow.Cells(index).Value = propValue
                    Next
                    Me.dataGridCGProps.Rows.Add(dataGridViewRow)
                Next
            End If
        Catch error1 As Exception

        End Try
    End Sub

    Private Sub UpdateControlsBreaksOrSchedule()
        If m_breaksMode Then
            ' Columns.Clear also drops all rows, so callers add rows only after this call.
            ' SetBreacks and SetSchedule read cells 0 to 3 by index, so the order must stay.
            dataGridBreacs.Columns.Clear()

            ' 1, time
            ' added in the datagridview column structure this column
            Dim dataGridViewColumn11 As New DataGridViewColumn

            ' add the header text
            dataGridViewColumn11.HeaderText = "Time (sec.)"
            dataGridViewColumn11.Width = 120

            ' create new cell
            Dim dataGridViewCell11 As DataGridViewCell = New DataGridViewTextBoxCell()
            ' set the cell template as required
            dataGridViewColumn11.CellTemplate = dataGridViewCell11
            ' add the columns to the datagridview

            dataGridBreacs.Columns.Add(dataGridViewColumn11)


            ' 2. duration
            ' added in the datagridview column structure this column
            Dim dataGridViewColumn22 As New DataGridViewColumn

            ' add the header text
            dataGridViewColumn22.HeaderText = "Repeat time"
            dataGridViewColumn22.Width = 90

            ' create new cell
            Dim dataGridViewCell22 As DataGridViewCell = New DataGridViewTextBoxCell()
            ' set the cell template as required
            dataGridViewColumn22.CellTemplate = dataGridViewCell22
            ' add the columns to the datagridview

            dataGridBreacs.Columns.Add(dataGridViewColumn22)


            ' 3. event Type
            ' added in the datagridview column structure this column
            Dim dataGridViewColumn33 As New DataGridViewColumn

            ' add the header text
            dataGridViewColumn33.HeaderText = "Event Type"
            dataGridViewColumn33.Width = 80

            ' create new cell
            Dim dataGridViewCell33 As DataGridViewCell = New DataGridViewTextBoxCell()
            ' set the cell template as required
            dataGridViewColumn33.CellTemplate = dataGridViewCell33
            ' add the columns to the datagridview

            dataGridBreacs.Columns.Add(dataGridViewColumn33)


            ' 4. event param
            ' added in the datagridview column structure this column
            Dim dataGridViewColumn44 As New DataGridViewColumn

            ' add the header text
            dataGridViewColumn44.HeaderText = "Event Param( File Index, Sublist, other param)"
            dataGridViewColumn44.Width = 250

            ' create new cell
            Dim dataGridViewCell44 As DataGridViewCell = New DataGridViewTextBoxCell()
            ' set the cell template as required
            dataGridViewColumn44.CellTemplate = dataGridViewCell44
            ' add the columns to the datagridview

            dataGridBreacs.Columns.Add(dataGridViewColumn44)

            ' 5. file name
            ' added in the datagridview column structure this column
            Dim dataGridViewColumn55 As New DataGridViewColumn

            ' add the header text
            dataGridViewColumn55.HeaderText = "File name"
            dataGridViewColumn55.Width = 80

            ' create new cell
            Dim dataGridViewCell55 As DataGridViewCell = New DataGridViewTextBoxCell()
            ' set the cell template as required
            dataGridViewColumn55.CellTemplate = dataGridViewCell55
            ' add the columns to the datagridview

            dataGridBreacs.Columns.Add(dataGridViewColumn55)

            ' The caption and button text show the operator which list the button will overwrite.
            buttonSetBreacksSch.Text = "Update breaks"
            labelCaption.Text = "Breaks (Broadcast Automation SDK Only)"
        Else
            dataGridBreacs.Columns.Clear()
            ' 1, time
            ' added in the datagridview column structure this column
            Dim dataGridViewColumn1 As New DataGridViewColumn

            ' add the header text
            dataGridViewColumn1.HeaderText = "Time"
            dataGridViewColumn1.Width = 120

            ' create new cell
            Dim dataGridViewCell1 As DataGridViewCell = New DataGridViewTextBoxCell()
            ' set the cell template as required
            dataGridViewColumn1.CellTemplate = dataGridViewCell1
            ' add the columns to the datagridview

            dataGridBreacs.Columns.Add(dataGridViewColumn1)


            ' 2. duration
            ' added in the datagridview column structure this column
            Dim dataGridViewColumn2 As New DataGridViewColumn

            ' add the header text
            dataGridViewColumn2.HeaderText = "Repeat time"
            dataGridViewColumn2.Width = 90

            ' create new cell
            Dim dataGridViewCell2 As DataGridViewCell = New DataGridViewTextBoxCell()
            ' set the cell template as required
            dataGridViewColumn2.CellTemplate = dataGridViewCell2
            ' add the columns to the datagridview

            dataGridBreacs.Columns.Add(dataGridViewColumn2)


            ' 3. event Type
            ' added in the datagridview column structure this column
            Dim dataGridViewColumn3 As New DataGridViewColumn

            ' add the header text
            dataGridViewColumn3.HeaderText = "Event Type"
            dataGridViewColumn3.Width = 80

            ' create new cell
            Dim dataGridViewCell3 As DataGridViewCell = New DataGridViewTextBoxCell()
            ' set the cell template as required
            dataGridViewColumn3.CellTemplate = dataGridViewCell3
            ' add the columns to the datagridview

            dataGridBreacs.Columns.Add(dataGridViewColumn3)


            ' 4. event param
            ' added in the datagridview column structure this column
            Dim dataGridViewColumn4 As New DataGridViewColumn

            ' add the header text
            dataGridViewColumn4.HeaderText = "Event Param( File Index, Sublist, other param)"
            dataGridViewColumn4.Width = 250

            ' create new cell
            Dim dataGridViewCell4 As DataGridViewCell = New DataGridViewTextBoxCell()
            ' set the cell template as required
            dataGridViewColumn4.CellTemplate = dataGridViewCell4
            ' add the columns to the datagridview

            dataGridBreacs.Columns.Add(dataGridViewColumn4)

            buttonSetBreacksSch.Text = "Update schedule"
            labelCaption.Text = "Schedule (Broadcast Automation SDK Only)"
        End If
    End Sub

    Private Sub SetBreacks()
        Try
            Dim nIndex As Integer = getCurrentFile()
            ' Breaks are rebuilt from the grid: -1 is passed before every row is re-added. A row
            ' the playout refuses is reported and left out; an empty repeat or param cell reads as
            ' empty text.
            m_objPlayout.BreaksRemove(nIndex, -1)
            For Each row As DataGridViewRow In dataGridBreacs.Rows
                If Not row.Cells(0).Value Is Nothing AndAlso Not row.Cells(2).Value Is Nothing Then
                    Dim timeIn As Double = 0
                    ' TryParse uses the current culture, so the decimal separator follows the
                    ' machine's regional settings.
                    Double.TryParse(row.Cells(0).Value.ToString(), timeIn)
                    Dim dblDuration As Double = 0
                    Double.TryParse(Convert.ToString(row.Cells(1).Value), dblDuration)
                    ' Rows whose time is 0 or does not parse are not re-added, so they vanish on
                    ' the refresh below.
                    If Not timeIn = 0 Then
                        Try
                            m_objPlayout.BreaksAdd(nIndex, timeIn, 0, dblDuration, row.Cells(2).Value.ToString(), Convert.ToString(row.Cells(3).Value))
                        Catch ex As Exception
                            MessageBox.Show("Failed to update breaks: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        End Try
                    End If
                End If
            Next

            ' Reloads so the grid shows what the playout accepted, not what was typed.
            GetBreaksOrSchedule()
        Catch ex As Exception
            MessageBox.Show("Failed to update breaks: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub SetSchedule()
        Try
            Dim nIndex As Integer = getCurrentFile()
            m_objPlayout.ScheduleRemove(-1)
            For Each row As DataGridViewRow In dataGridBreacs.Rows
                If Not row.Cells(0).Value Is Nothing AndAlso Not row.Cells(2).Value Is Nothing Then
                    ' CDate inside Str2MGTime throws on an unparsable time. That exits the loop
                    ' into the outer handler, leaving later rows unadded and the grid not
                    ' refreshed.
                    Dim mgTimeNext As MG_DATETIME = Str2MGTime(row.Cells(0).Value.ToString())
                    Dim dblInterval As Double = 0
                    Double.TryParse(Convert.ToString(row.Cells(1).Value), dblInterval)

                    Try
                        m_objPlayout.ScheduleAdd(mgTimeNext, 0, dblInterval, row.Cells(2).Value.ToString(), Convert.ToString(row.Cells(3).Value))
                    Catch ex As Exception
                        MessageBox.Show("Failed to update schedule: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    End Try
                End If
            Next
            GetBreaksOrSchedule()
        Catch ex As Exception
            MessageBox.Show("Failed to update schedule: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub SetCGProps()
        Try
            Dim nIndex As Integer = getCurrentFile()

            ' User properties are reset first and then rebuilt from the grid. Rows that were
            ' deleted from the grid are therefore gone after saving.
            m_objPlayout.SetFileProps(nIndex, "user-props", "")
            For Each row As DataGridViewRow In dataGridCGProps.Rows
                If Not row.Cells(0).Value Is Nothing AndAlso Not row.Cells(0).Value.ToString() = "" Then
                    ' construct the property bag
                    Dim cgPropsCompositeValue As String = String.Empty
                    For index As Integer = 2 To row.Cells.Count - 1
                        If Not row.Cells(index).Value Is Nothing AndAlso Not row.Cells(index).Value.ToString() = "" Then
                            ' Each non-empty field column becomes a header='value' pair with a
                            ' trailing space. Example: cg-time-in='2' cg-show='1' . Cell 0 is the
                            ' property name and cell 1 is the value.
                            cgPropsCompositeValue &= dataGridCGProps.Columns(index).HeaderText & "='" & row.Cells(index).Value.ToString() & "' "
                        End If
                    Next

                    Try
                        If Not cgPropsCompositeValue = "" Then
                            m_objPlayout.SetFileProps(nIndex, row.Cells(0).Value.ToString(), cgPropsCompositeValue)
                        End If
                        If Not row.Cells(1).Value Is Nothing AndAlso Not row.Cells(1).Value.ToString() = "" Then
                            m_objPlayout.SetFileProps(nIndex, row.Cells(0).Value.ToString(), CStr(IIf(row.Cells(1).Value Is Nothing, "", row.Cells(1).Value.ToString())))
                        Else
                            ' if can set the "" to cg-item(1st column value), so set value for 2nd column using "" if valid to avoid any value not reset in 2nd column
                            If cgPropsCompositeValue = "" Then
                                ' With both the value and the fields empty, an empty string is
                                ' written so the old value is not left behind.
                                m_objPlayout.SetFileProps(nIndex, row.Cells(0).Value.ToString(), "")
                            End If
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Failed to update CG properties: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    End Try

                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Failed to update CG properties: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

        ' This refresh is outside the Try, so it runs even after a failed save and shows what the
        ' playout actually holds.
        GetCGProps()
    End Sub

    ''' <summary>
    ''' Only the first selected index is used. The result is -1 when nothing is selected.
    ''' </summary>
    Private Function getCurrentFile() As Integer
        If m_playlist.SelectedIndices.Count > 0 Then
            Return m_playlist.SelectedIndices.Item(0)
        Else
            Return -1
        End If
    End Function
    Private Sub FormBA_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' need this to avoid AccessViolatinException while calling BreaksGet api
        GetBreaksOrSchedule()
        GetCGProps()
    End Sub

    Private Sub FormBA_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing only hides the form. The instance and its playlist handlers survive, so grids
        ' keep refreshing while hidden.
        e.Cancel = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Only hour, minute and second are kept and the date part is dropped. Example: "14:30:05"
    ''' gives 14, 30, 5.
    ''' </summary>
    Private Function Str2MGTime(dateTime As String) As MG_DATETIME
        Dim mgTime As MG_DATETIME = New MG_DATETIME()
        Dim timeStamp As DateTime = New DateTime()

        timeStamp = CDate(dateTime)
        mgTime.nHour = timeStamp.Hour
        mgTime.nMinute = timeStamp.Minute
        mgTime.nSecond = timeStamp.Second

        Return mgTime
    End Function

    Private Sub buttonSetBreacksSch_Click(sender As Object, e As EventArgs) Handles buttonSetBreacksSch.Click
        ' The mode comes from the last load, which selection changes and focus keep current.
        If m_breaksMode Then
            SetBreacks()
        Else
            SetSchedule()
        End If
    End Sub

    Private Sub buttonSetCGProps_Click(sender As Object, e As EventArgs) Handles buttonSetCGProps.Click
        SetCGProps()
    End Sub
End Class
