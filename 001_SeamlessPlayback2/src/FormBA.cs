/*
 * Shows and edits playout data for the file selected in a playlist ListView through a shared
 * CoMGPlayoutClass object: that file's breaks when a file is selected, the playout schedule when
 * none is, plus the file's CG properties. The Shown event and the playlist's selection and focus
 * events call GetBreaksOrSchedule and GetCGProps, which clear and refill the two grids. The
 * buttons write the grids back by removing or resetting the old entries, adding each usable row,
 * then reading everything back so the grids show what the playout object now holds. m_breaksMode
 * is the shared state: it picks the breaks grid's columns and which writer the breaks button
 * calls. Closing only hides the form.
 */
using System;
using System.Windows.Forms;
using MGPLAYOUTLib;

namespace SeamlessPlayback2
{
    public partial class FormBA : Form
    {
        /// <summary>
        /// Playout object that every read and write in this form goes through; with the
        /// parameterless constructor it stays null.
        /// </summary>
        CoMGPlayoutClass m_objPlayout;
        /// <summary>
        /// Playlist whose first selected index chooses the file; its item count also gates the CG
        /// read. With the parameterless constructor it stays null and Load hooks no events.
        /// </summary>
        ListView m_playlist;
        /// <summary>
        /// True while the breaks grid holds the selected file's breaks and false while it holds the
        /// schedule. GetBreaksOrSchedule sets it before the columns are rebuilt;
        /// UpdateControlsBreaksOrSchedule and the breaks button read it.
        /// </summary>
        bool m_breaksMode;

        public FormBA()
        {
            InitializeComponent();
        }

        public FormBA(CoMGPlayoutClass playout, ListView playlist)
        {
            InitializeComponent();
            m_objPlayout = playout;
            m_playlist = playlist;
        }

        private void BroadcastAutomation_Load( object sender, EventArgs e )
        {
            if (m_playlist != null)
            {
                // SelectedIndexChanged also fires when the selection is cleared, so deselecting
                // switches the breaks grid to the schedule.
                m_playlist.SelectedIndexChanged += new EventHandler(m_playlist_SelectedIndexChanged);
                // GotFocus is routed to the same handler, so returning focus to the playlist
                // refreshes both grids even when the selection has not changed.
                m_playlist.GotFocus += new EventHandler(m_playlist_SelectedIndexChanged);
            }
        }
        void m_playlist_SelectedIndexChanged(object sender, EventArgs e)
        {
            GetBreaksOrSchedule();
            GetCGProps();
        }

        /// <summary>
        /// Fills the breaks grid from the playout object. With a selected file it lists that file's
        /// breaks; with none (index -1) it lists the schedule. Any exception is swallowed, leaving
        /// whatever rows were added before it.
        /// </summary>
        void GetBreaksOrSchedule()
        {
            try
            {
                // Reused as the ref target for every ScheduleGet call.
                MG_DATETIME time = new MG_DATETIME();
                //get breaks
                Int32 b_nBreaksCount = 0;
                double b_nAbsTime = 0;
                Int32 b_nRepeatTimes = 0;
                double b_nPlayTimeInterval = 0;
                string b_strEventType = string.Empty;
                string b_strEventParam = string.Empty;
                int b_fileIndex = 0;
                string sfilename = string.Empty;


                // -1 means nothing is selected and chooses the schedule branch.
                int playlistIndex = getCurrentFile();
                if (playlistIndex != -1)
                {
                    // The flag is set before UpdateControlsBreaksOrSchedule, which reads it to
                    // choose the column layout.
                    m_breaksMode = true;
                    dataGridBreacs.Rows.Clear();
                    UpdateControlsBreaksOrSchedule();
                    try
                    {

                        // The count is read first; the loop then fetches breaks 0 to count-1 by
                        // position.
                        m_objPlayout.BreaksGetCount(playlistIndex, ref b_nBreaksCount);
                        for (int i = 0; i < b_nBreaksCount; i++)
                        {
                            // The same locals are overwritten on every call, so each row gets only
                            // the current break's values.
                            m_objPlayout.BreaksGet(playlistIndex, i, ref b_nAbsTime, ref b_nRepeatTimes, ref b_nPlayTimeInterval,
                                                   ref b_strEventType, ref b_strEventParam);
                            // For a "break" event the param is a playlist index, e.g. param "3"
                            // shows the name of file 3; other types, non-numeric params or an
                            // index outside the list get an empty file name.
                            if ((b_strEventType == "break") && Int32.TryParse(b_strEventParam, out b_fileIndex) && b_fileIndex >= 0 && b_fileIndex < m_playlist.Items.Count)
                            {
                                m_objPlayout.GetFileName(b_fileIndex, out sfilename);
                                // Five values in breaks layout: time, interval, type, param, file
                                // name. The repeat count from BreaksGet is not shown, and
                                // SetBreacks sends 0 for it.
                                dataGridBreacs.Rows.Add(b_nAbsTime, b_nPlayTimeInterval, b_strEventType, b_strEventParam, sfilename);
                            }
                            else
                            {
                                dataGridBreacs.Rows.Add(b_nAbsTime, b_nPlayTimeInterval, b_strEventType, b_strEventParam, "");
                            }
                        }
                    }
                    catch { }
                }
                else
                {
                    int b_nScheduleCount = 0;
                    m_breaksMode = false;
                    dataGridBreacs.Rows.Clear();
                    UpdateControlsBreaksOrSchedule();
                    // This call sits outside the inner try, so a failure here skips the loop and
                    // reaches the outer catch, leaving an empty grid with schedule columns.
                    m_objPlayout.ScheduleGetCount(ref b_nScheduleCount);
                    try
                    {
                        for (int i = 0; i < b_nScheduleCount; i++)
                        {
                            m_objPlayout.ScheduleGet(i, ref time, ref b_nRepeatTimes, ref b_nPlayTimeInterval,
                                                   ref b_strEventType, ref b_strEventParam);
                            // Fields are written unpadded in day.month.year hour:minute:second
                            // order, the same order Str2MGTime parses with "d.M.yyyy H:m:s".
                            dataGridBreacs.Rows.Add(string.Format("{0}.{1}.{2} {3}:{4}:{5}", time.nDay, time.nMonth, time.nYear, time.nHour, time.nMinute, time.nSecond), b_nRepeatTimes, b_nPlayTimeInterval,
                                                      b_strEventType, b_strEventParam);
                        }
                    }
                    catch { }
                }
            }
            catch (Exception) { }
        }
        /// <summary>
        /// Fills the CG grid in two passes: the file's top-level properties, then the properties in
        /// its "next" group, which are shown with a "next::" prefix. Each grid column from index 2
        /// on is filled by asking for "name::header"; for example a property "title" and the column
        /// "cg-time-in" are read as "title::cg-time-in".
        /// </summary>
        void GetCGProps()
        {                      
            //get CG properties
            try
            {
                Int32 propsCount = 0, propsCount_n = 0;
                string propName = string.Empty;
                string propValue = string.Empty;
                string t = string.Empty;

                int iItemIndex = getCurrentFile();
                // The guard checks item count, not selection, so with items but no selection the
                // index passed below is -1.
                if (m_playlist.Items.Count > 0)
                {
                    dataGridCGProps.Rows.Clear();
                    // An empty group name asks for top-level properties; "next" asks for the
                    // nested group.
                    m_objPlayout.GetFilePropsCount(iItemIndex, "", ref propsCount);
                    m_objPlayout.GetFilePropsCount(iItemIndex, "next", ref propsCount_n);

                    for (int i = 0; i < propsCount; i++)
                    {
                        m_objPlayout.GetFilePropsByIndex(iItemIndex, "", i, ref propName, ref propValue);
                        // The entry named "next" is skipped here because the second loop lists its
                        // contents.
                        if (propName != "next")
                        {
                            DataGridViewRow row = new DataGridViewRow();
                            // CreateCells gives the row one cell per grid column, so cell indexes
                            // line up with the column indexes used below.
                            row.CreateCells(dataGridCGProps);
                            row.Cells[0].Value = propName;
                            row.Cells[1].Value = propValue;                                                       
                            for (int ii = 2; ii < dataGridCGProps.Columns.Count; ii++)
                            {
                                t = propName + "::" + dataGridCGProps.Columns[ii].HeaderText;
                                // propValue is reused as the output buffer; cell 1 was already
                                // set, so overwriting it here does not change that cell.
                                m_objPlayout.GetFileProps(iItemIndex, t, ref propValue);
                                row.Cells[ii].Value = propValue;
                            }
                            dataGridCGProps.Rows.Add(row);

                        }
                    }
                    for (int i = 0; i < propsCount_n; i++)
                    {
                        m_objPlayout.GetFilePropsByIndex(iItemIndex, "next", i, ref propName, ref propValue);
                        // After this prefix, the column lookups become "next::name::header", such
                        // as "next::title::cg-show".
                        propName = "next::" + propName;
                        DataGridViewRow row = new DataGridViewRow();
                        row.CreateCells(dataGridCGProps);
                        row.Cells[0].Value = propName;
                        row.Cells[1].Value = propValue;                        
                        for (int ii = 2; ii < dataGridCGProps.Columns.Count; ii++)
                        {
                            t = propName + "::" + dataGridCGProps.Columns[ii].HeaderText;
                            m_objPlayout.GetFileProps(iItemIndex, t, ref propValue);
                            row.Cells[ii].Value = propValue;
                        }
                        dataGridCGProps.Rows.Add(row);
                    }
                }
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Rebuilds the breaks grid's columns for the current mode. SetBreacks and SetSchedule read
        /// cells by position, so the column order here must match their indexes: breaks use time,
        /// interval, type, param, file name; the schedule uses time, repeat count, interval, type,
        /// param.
        /// </summary>
        private void UpdateControlsBreaksOrSchedule()
        {
            if (m_breaksMode)
            {
                // Rows were cleared by the caller before this runs.
                dataGridBreacs.Columns.Clear();
                DataGridViewColumn column_time = new DataGridViewColumn();
                column_time.HeaderText = "Time (sec.)";
                column_time.Width = 120;
                DataGridViewCell cell_time = new DataGridViewTextBoxCell();
                column_time.CellTemplate = cell_time;
                dataGridBreacs.Columns.Add(column_time);
                DataGridViewColumn column_repeatTime = new DataGridViewColumn();
                column_repeatTime.HeaderText = "Repeat time";
                column_repeatTime.Width = 90;
                DataGridViewCell cell_repeatTime = new DataGridViewTextBoxCell();
                column_repeatTime.CellTemplate = cell_repeatTime;
                dataGridBreacs.Columns.Add(column_repeatTime);
                DataGridViewColumn column_evType = new DataGridViewColumn();
                column_evType.HeaderText = "Event Type";
                column_evType.Width = 80;
                DataGridViewCell cell_evType = new DataGridViewTextBoxCell();
                column_evType.CellTemplate = cell_evType;
                dataGridBreacs.Columns.Add(column_evType);
                DataGridViewColumn column_evParam = new DataGridViewColumn();
                column_evParam.HeaderText = "Event Param( File Index, Sublist, other param)";
                column_evParam.Width = 250;
                DataGridViewCell cell_evParam = new DataGridViewTextBoxCell();
                column_evParam.CellTemplate = cell_evParam;
                dataGridBreacs.Columns.Add(column_evParam);
                DataGridViewColumn column_fileName = new DataGridViewColumn();
                column_fileName.HeaderText = "File name";
                column_fileName.Width = 80;
                DataGridViewCell cell_filename = new DataGridViewTextBoxCell();
                column_fileName.CellTemplate = cell_filename;
                dataGridBreacs.Columns.Add(column_fileName);

                buttonSetBreacksSch.Text = "Update breaks";
                labelCaption.Text = "Breaks (Broadcast Automation SDK Only)";
            }
            else
            {
                // The schedule layout adds a repeat-count column at index 1 and has no file-name
                // column.
                dataGridBreacs.Columns.Clear();
                DataGridViewColumn column_time = new DataGridViewColumn();
                column_time.HeaderText = "Time";
                column_time.Width = 120;
                DataGridViewCell cell_time = new DataGridViewTextBoxCell();
                column_time.CellTemplate = cell_time;
                dataGridBreacs.Columns.Add(column_time);
                DataGridViewColumn column_repeatTimes = new DataGridViewColumn();
                column_repeatTimes.HeaderText = "Num of repeats";
                column_repeatTimes.Width = 90;
                DataGridViewCell cell_repeatTimes = new DataGridViewTextBoxCell();
                column_repeatTimes.CellTemplate = cell_repeatTimes;
                dataGridBreacs.Columns.Add(column_repeatTimes);
                DataGridViewColumn column_repeatTime = new DataGridViewColumn();
                column_repeatTime.HeaderText = "Repeat time";
                column_repeatTime.Width = 90;
                DataGridViewCell cell_repeatTime = new DataGridViewTextBoxCell();
                column_repeatTime.CellTemplate = cell_repeatTime;
                dataGridBreacs.Columns.Add(column_repeatTime);
                DataGridViewColumn column_evType = new DataGridViewColumn();
                column_evType.HeaderText = "Event Type";
                column_evType.Width = 80;
                DataGridViewCell cell_evType = new DataGridViewTextBoxCell();
                column_evType.CellTemplate = cell_evType;
                dataGridBreacs.Columns.Add(column_evType);
                DataGridViewColumn column_evParam = new DataGridViewColumn();
                column_evParam.HeaderText = "Event Param( File Index, Sublist, other param)";
                column_evParam.Width = 250;
                DataGridViewCell cell_evParam = new DataGridViewTextBoxCell();
                column_evParam.CellTemplate = cell_evParam;
                dataGridBreacs.Columns.Add(column_evParam);

                buttonSetBreacksSch.Text = "Update schedule";
                labelCaption.Text = "Schedule (Broadcast Automation SDK Only)";
            }
        }

        /// <summary>
        /// Rewrites the selected file's breaks from the grid: it removes them, adds each row that
        /// has a time and an event type, then reloads the grid. The file-name column is never read.
        /// </summary>
        private void SetBreacks()
        {
            try
            {
                int l_idx = getCurrentFile();
                // Removal comes first, so the add loop rebuilds the breaks from the grid rows
                // alone.
                m_objPlayout.BreaksRemove(l_idx, -1);
                foreach (DataGridViewRow b in dataGridBreacs.Rows)
                {
                    // An empty interval or param cell is read as empty text.
                    if ((b.Cells[0].Value != null) && (b.Cells[2].Value != null))
                    {
                        double abs_time = 0;
                        // Text that does not parse leaves the time at 0, and the check below then
                        // skips the row. For example "abc" gives 0 and is skipped, while "12.5" is
                        // added if the current culture uses "." as its decimal mark.
                        double.TryParse(b.Cells[0].Value.ToString(), out abs_time); double play_time = 0;
                        double.TryParse(Convert.ToString(b.Cells[1].Value), out play_time);
                        if (abs_time != 0)
                        {
                            try
                            {
                                // The repeat count is always sent as 0; the grid's second column
                                // goes in as the interval.
                                m_objPlayout.BreaksAdd(l_idx, abs_time, 0, play_time, b.Cells[2].Value.ToString(), Convert.ToString(b.Cells[3].Value));
                            }
                            catch (Exception ex)
                            {
                                // This failure affects only this row; the loop goes on to the next
                                // one.
                                MessageBox.Show("Failed to update breaks: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            }
                        }
                    }
                }
                // Reloads so the grid shows what the playout object accepted.
                GetBreaksOrSchedule();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Failed to update breaks: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        /// <summary>
        /// Rewrites the whole schedule from the grid: it clears the schedule, adds each row with a
        /// time and an event type, then reloads. It does not depend on the playlist selection.
        /// </summary>
        private void SetSchedule()
        {
            try
            {
                int l_idx = getCurrentFile();
                m_objPlayout.ScheduleRemove(-1);
                foreach (DataGridViewRow b in dataGridBreacs.Rows)
                {
                    // Schedule layout is time, repeats, interval, type, param; a row needs a time
                    // and an event type.
                    if ((b.Cells[0].Value != null) && (b.Cells[3].Value != null))
                    {
                        // A time that does not parse becomes the DateTime.MinValue fields (day,
                        // month and year 1, time zero) and is still sent.
                        MG_DATETIME time = Str2MGTime(b.Cells[0].Value.ToString());
                        // An empty or non-numeric cell gives 0 repeats or a 0 interval.
                        int repeat_times = 0; int.TryParse(Convert.ToString(b.Cells[1].Value), out repeat_times);
                        double play_time = 0; double.TryParse(Convert.ToString(b.Cells[2].Value), out play_time);
                        try
                        {
                            m_objPlayout.ScheduleAdd(ref time, repeat_times, play_time, b.Cells[3].Value.ToString(), Convert.ToString(b.Cells[4].Value));
                        }
                        catch (Exception ex)
                        {
                            MessageBox.Show("Failed to update schedule: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        }
                    }
                }
                // Called with no selection, this reload shows the schedule again, keeping the grid
                // in schedule mode.
                GetBreaksOrSchedule();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Failed to update schedule: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        /// <summary>
        /// Writes the grid's CG properties to the selected file. It first resets "user-props", then
        /// for each named row builds an attribute string from the non-empty cells at index 2 and
        /// up, such as "cg-time-in='2' cg-show='1' ". It writes that string under the row's name,
        /// then writes the value column. The grid is reloaded at the end.
        /// </summary>
        private void SetCGProps()
        {
            try
            {
                int l_idx = getCurrentFile();
                //update CG properties
                   m_objPlayout.SetFileProps(l_idx, "user-props", "");
                    
                    foreach (DataGridViewRow r in dataGridCGProps.Rows)
                    {
                        // The grid's blank new-row line has a null name cell and is skipped, as
                        // are rows with an empty name.
                        if ((r.Cells[0].Value != null) && (r.Cells[0].Value.ToString() != ""))
                        {
                            string t = string.Empty;
                            for (int i = 2; i < r.Cells.Count; i++)
                            {

                                if ((r.Cells[i].Value != null) && (r.Cells[i].Value.ToString() != ""))
                                {
                                    // Each pair is the column header, then the value in single
                                    // quotes, then a space, so the string keeps its trailing
                                    // space.
                                    t += dataGridCGProps.Columns[i].HeaderText + "='" + r.Cells[i].Value.ToString() + "' ";
                                }
                            }
                          
                            try
                            {
                                if (t != "")
                                {
                                    // The attribute string is sent before the value, so when both
                                    // exist the value is the last call for this name.
                                    m_objPlayout.SetFileProps(l_idx, r.Cells[0].Value.ToString(), t);
                                }
                                
                                if ((r.Cells[1].Value != null) && (r.Cells[1].Value.ToString() != ""))
                                {
                                    m_objPlayout.SetFileProps(l_idx, r.Cells[0].Value.ToString(), r.Cells[1].Value == null ? "" : r.Cells[1].Value.ToString());
                                }
                                else
                                {
                                    // A row with neither a value nor attributes is still sent,
                                    // with an empty value.
                                    if (t == "")
                                    {
                                        m_objPlayout.SetFileProps(l_idx, r.Cells[0].Value.ToString(), "");
                                    }
                                }

                            }
                            catch (Exception ex)
                            {
                                MessageBox.Show("Failed to update CG properties: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            }
                        }
                    }
                    
            }
            catch (Exception ex)
            {
                MessageBox.Show("Failed to update CG properties: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            // This runs outside the try, so the grid is reloaded even after a failure.
            GetCGProps();
        }

        /// <summary>
        /// Returns the first entry of the playlist's SelectedIndices, or -1 when nothing is
        /// selected; every reader and writer here uses it to choose the file.
        /// </summary>
        int getCurrentFile()
        {
            if (m_playlist.SelectedIndices.Count > 0)
            {
                return m_playlist.SelectedIndices[0]; 
            }
            else
            {
                return -1; 
            }
        }

        private void BroadcastAutomation_Shown( object sender, EventArgs e )
        {
            // This first fill happens on Shown, after Load has hooked the playlist events.
            GetBreaksOrSchedule();
            GetCGProps();
        }

        private void BroadcastAutomation_FormClosing( object sender, FormClosingEventArgs e )
        {
            // Cancelling and hiding keeps this instance, its fields and its playlist handlers
            // alive, so it can be shown again.
            e.Cancel = true;
            this.Hide();
        }

        /// <summary>
        /// Turns the grid's "d.M.yyyy H:m:s" text, the format GetBreaksOrSchedule writes, into an
        /// MG_DATETIME with the invariant culture. The parse result is not checked; text that fails
        /// leaves dTime at DateTime.MinValue, which gives day, month and year 1 and a time of zero.
        /// </summary>
        MG_DATETIME Str2MGTime(string dateTime)
        {
            MG_DATETIME mgTime = new MG_DATETIME();
            DateTime dTime = new DateTime();
            DateTime.TryParseExact(dateTime, "d.M.yyyy H:m:s", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out dTime);
            mgTime.nYear = dTime.Year;
            mgTime.nMonth = dTime.Month;
            mgTime.nDay = dTime.Day;
            mgTime.nHour = dTime.Hour;
            mgTime.nMinute = dTime.Minute;
            mgTime.nSecond = dTime.Second;
            return mgTime;
        }

        private void buttonSetBreacksSch_Click(object sender, EventArgs e)
        {
            // The mode set by the last GetBreaksOrSchedule picks the writer, so the button matches
            // the grid's current column layout.
            if (m_breaksMode)
            {
                SetBreacks();
            }
            else
            {
                SetSchedule();
            }
        }

        private void buttonSetCGProps_Click(object sender, EventArgs e)
        {
            SetCGProps();
        }
    }
}
