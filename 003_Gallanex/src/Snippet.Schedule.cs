/*
 * Lets a user control edit a Windows Task Scheduler entry for one automation row. LoadAiStudio
 * stores the row and settings, builds the task name, and then RefreshTask reads any existing task
 * back into the check box and the repeat, day and time combos. SaveTask either deletes the task
 * and clears the row's schedule columns, or builds a new definition through AddSelectedTrigger and
 * AddSelectedAction and registers it under the same name. The arguments that QuoteArguments writes
 * are the ones RefreshTask later splits on quote characters, so the two must stay in step.
 */
using System;
using System.Data;
using System.Windows.Forms;
using Microsoft.Win32.TaskScheduler;
using DevExpress.XtraEditors;
using Act.Framework;
using Act.Framework.Campaigns;

public partial class usrTaskScheduleOptions : System.Windows.Forms.UserControl
{
    /// <summary>
    /// Pairs display text with the value the trigger code reads. ToString returns Text so the combo
    /// shows it. SelectComboValue compares Value with Equals, so the boxed type must match: int
    /// minutes, WhichWeek or DaysOfTheWeek.
    /// </summary>
    private sealed class ComboValue
    {
        public ComboValue(string text, object value)
        {
            Text = text;
            Value = value;
        }

        public string Text { get; }

        public object Value { get; }

        public override string ToString()
        {
            return Text;
        }
    }

	/// <summary>
	/// Holds a value cast from -1 until LoadAiStudio sets the real automation type, which
	/// AddSelectedAction branches on.
	/// </summary>
	private Gallanex.AI.GallanexEnumorators.AutomationType _automationType = (Gallanex.AI.GallanexEnumorators.AutomationType)(-1);
	/// <summary>
	/// Filled only by RefreshTask from an existing task's arguments, and stays empty for a new
	/// task. The reminder branch of AddSelectedAction writes it as the first and fifth argument.
	/// </summary>
	private string CurrentAutoRunFileName = string.Empty;
	private System.Data.DataRow _drNotification;

	public bool isScheduled => chkIsScheduled.Checked;

	/// <summary>
	/// Setting a non-null row reloads the task view at once. In LoadAiStudio this runs before
	/// TaskName is rebuilt, so it uses the previous name or returns early on an empty one, and the
	/// explicit RefreshTask afterwards does the real load.
	/// </summary>
	private System.Data.DataRow drNotification
	{
		get
		{
			return _drNotification;
		}
		set
		{
			_drNotification = value;
            if (value != null)
            {
				RefreshTask();
			}
		}
	}

	private string _padFile = string.Empty;
	public string TaskName { get; set; } = string.Empty;

	public string PadFile
	{
		get { return _padFile; }
		set { _padFile = value; }
	}
	private string _currentDatabase = string.Empty;

	public string CurrentDatabase
	{
		get { return _currentDatabase; }
		set { _currentDatabase = value; }
	}

	/// <summary>
	/// Holds the user name as returned by the encryption call after the login dialog, or the value
	/// parsed from an existing task; it is passed into the task command line, as is psw below.
	/// </summary>
	internal string usr = string.Empty;

	internal string psw = string.Empty;

	private string _currentLayoutFileName = string.Empty;
	public string currentLayoutFileName
	{
		get { return _currentLayoutFileName; }
		set { _currentLayoutFileName = value; }
	}

	/// <summary>
	/// Unhooks the CheckedChanged handler while chkIsScheduled is set, so that ticking it from a
	/// loaded task does not open the login dialog. The panel starts disabled and is enabled only
	/// when a weekly or monthly trigger is found. Errors while finding or reading the task are
	/// swallowed by the inner catch, leaving the defaults in place.
	/// </summary>
	private void RefreshTask()
	{
		try
		{
			if (string.IsNullOrEmpty(TaskName))
				return;

			chkIsScheduled.CheckedChanged -= chkIsScheduled_CheckedChanged;
			pnlScheduleDetails.Enabled = false;

			using (TaskService ts = new TaskService())
			{
				try
				{
					Task task = ts.FindTask(TaskName, true);
					if (task != null)
					{
						// getting other parameters from exc argument
						foreach (Microsoft.Win32.TaskScheduler.Action action in task.Definition.Actions)
						{
							Microsoft.Win32.TaskScheduler.ExecAction a = action as Microsoft.Win32.TaskScheduler.ExecAction;
							if (a != null)
							{
								// Splitting on the quote character puts quoted values at odd
								// indices. For "a" "b" "c" "d" "e" the parts are empty, a, space,
								// b, space, c, space, d, space, e and empty, 11 in all. A length
								// above 9 therefore means at least five quoted values.
								string[] parameter = a.Arguments.Split(new string[] { "\"" }, StringSplitOptions.None);
								if (parameter.Length > 9)
								{
									// Name of automatin File AutoRun/AutoReminder/AutoNotification/AutoMultiChannelCampaign
									CurrentAutoRunFileName = parameter[1];
									// .pad file
									PadFile = parameter[3];
									// usr
									usr = parameter[5];
									// psw
									psw = parameter[7];
									// name of automation again
									CurrentAutoRunFileName = parameter[9];
								}
							}
						}
						// load trigger details
						foreach (Trigger tr in task.Definition.Triggers)
						{
							// Turns the start time into minutes after midnight to match the
							// cboStartTime values, so 14:30 gives 14*60+30 = 870. A time off the
							// half-hour grid matches no item and leaves the selection unchanged.
							SelectComboValue(cboStartTime, tr.StartBoundary.Hour * 60 + tr.StartBoundary.Minute);

							WeeklyTrigger weeklyTrigger = tr as WeeklyTrigger;
							if (weeklyTrigger != null)
							{
								SetSelectedDays(weeklyTrigger.DaysOfWeek);
								chkIsScheduled.Checked = true;
								// Weekly triggers map to repeat index 0 and both monthly kinds to
								// index 1, mirroring how AddSelectedTrigger chooses the trigger
								// type.
								cboRepeat.SelectedIndex = 0;
								pnlScheduleDetails.Enabled = true;
							}
							else
							{
								MonthlyTrigger monthlyDayTrigger = tr as MonthlyTrigger;
								if (monthlyDayTrigger != null)
								{
									chkIsScheduled.Checked = true;
									cboRepeat.SelectedIndex = 1;
									pnlScheduleDetails.Enabled = true;
									rdbDayOfMonth.Checked = true;
									// Only the first day of month is shown in the combo.
									if (monthlyDayTrigger.DaysOfMonth.Length > 0)
									{
										SelectComboValue(cboDayOfMonth, monthlyDayTrigger.DaysOfMonth[0]);
									}
								}
								else
								{
									MonthlyDOWTrigger monthlyDowTrigger = tr as MonthlyDOWTrigger;
									if (monthlyDowTrigger != null)
									{
										chkIsScheduled.Checked = true;
										cboRepeat.SelectedIndex = 1;
										pnlScheduleDetails.Enabled = true;
										rdbMonthNth.Checked = true;
										// These match only when the trigger holds a single week
										// and a single day equal to one combo item; combined flags
										// select nothing.
										SelectComboValue(cboMonthlyOccurrence, monthlyDowTrigger.WeeksOfMonth);
										SelectComboValue(cboMonthlyDayWeek, monthlyDowTrigger.DaysOfWeek);
									}
								}
							}
						}
					}
				}
				catch
				{
					// no existing task
				}
			}

			chkIsScheduled.CheckedChanged += chkIsScheduled_CheckedChanged;
		}
		catch (Exception ex)
		{
			MessageBox.Show(ex.Message, "Impact Studio");
		}
	}

	/// <summary>
	/// Sets every day box from its flag, so days not in the trigger are cleared instead of keeping
	/// the weekday defaults from PopulateCombos.
	/// </summary>
	private void SetSelectedDays(DaysOfTheWeek days)
	{
		chkMonday.Checked = days.HasFlag(DaysOfTheWeek.Monday);
		chkTuesday.Checked = days.HasFlag(DaysOfTheWeek.Tuesday);
		chkWednesday.Checked = days.HasFlag(DaysOfTheWeek.Wednesday);
		chkThursday.Checked = days.HasFlag(DaysOfTheWeek.Thursday);
		chkFriday.Checked = days.HasFlag(DaysOfTheWeek.Friday);
		chkSaturday.Checked = days.HasFlag(DaysOfTheWeek.Saturday);
		chkSunday.Checked = days.HasFlag(DaysOfTheWeek.Sunday);
	}

	/// <summary>
	/// Loads the aistudio.
	/// </summary>
	/// <param name="row">row.</param>
	/// <param name="currentPadFile">Current pad file.</param>
	/// <param name="currentDatabaseName">Current database name.</param>
	/// <param name="currentLayoutFileName">Current Layout File Name</param>
	public void LoadAiStudio(ref System.Data.DataRow row,
		string currentPadFile, string currentDatabaseName,
		string currentLayoutFileName, Gallanex.AI.GallanexEnumorators.AutomationType autoType)
	{
		// The row is kept and later written by SaveTask and AddSelectedAction. It must have
		// Action_Name and ID columns, which are joined with the database name after a fixed
		// prefix, so the same row always maps to the same task name.
		drNotification = row;
		PadFile = currentPadFile;
		CurrentDatabase = currentDatabaseName;
		this.currentLayoutFileName = currentLayoutFileName;
		_automationType = autoType;

		TaskName = $"ACT Builder {CurrentDatabase} {drNotification["Action_Name"]} {drNotification["ID"]}";
		RefreshTask();
    }

	/// <summary>
	/// Returns early with a message when no task name has been built. Errors while building or
	/// registering are handled inside; any other error is shown and then thrown again to the
	/// caller.
	/// </summary>
	public void SaveTask()
	{
		try
		{
			if (string.IsNullOrEmpty(TaskName))
			{
				MessageBox.Show("Save Task: Task name cannot be empty.", "Impact Studio");
				return;
			}

			using (TaskService ts = new TaskService())
			{
				// delete existing task
				try
				{
					// The old task is removed here only when the schedule is unchecked, so saving
					// unchecked leaves no task behind; otherwise registering below replaces it.
					Task task = ts.FindTask(TaskName, true);
					if (task != null && !isScheduled)
					{
						ts.RootFolder.DeleteTask(TaskName);
					}
				}
				catch
				{
					// no existing task
				}
				// schedule not required, exit here after deleting previous task or config.
				if(isScheduled == false)
				{
					// Runs whether or not a task existed, so an unchecked save always leaves the
					// row unscheduled.
					drNotification["Active_Schedule"] = string.Empty;
					drNotification["Active"] = false;
					return;
				}

				// Captured before AddSelectedAction overwrites them, so a failed registration can
				// put the row back.
				object previousSchedule = drNotification?["Active_Schedule"];
				object previousActive = drNotification?["Active"];
				try
				{
					// Create a task, but not registered yet
					TaskDefinition td = ts.NewTask();
					// Adds the chosen minutes to today at midnight: picking 07:30 gives value 450
					// and a start of today at 07:30.
					DateTime startDT = DateTime.Now.Date;
					startDT = startDT.AddMinutes(Convert.ToInt32(GetSelectedValue(cboStartTime)));

					AddSelectedTrigger(td, startDT);
					AddSelectedAction(td);

					ts.RootFolder.RegisterTaskDefinition(TaskName, td);
				}
				catch (Exception ex)
				{
					// Errors from building or registering, including the no-day check in
					// AddSelectedTrigger, are shown here and not rethrown; the previous task is
					// left in place and the row's schedule values are restored.
					if (drNotification != null)
					{
						drNotification["Active_Schedule"] = previousSchedule;
						drNotification["Active"] = previousActive;
					}
					MessageBox.Show("excreate: " + ex.Message, "Impact Studio",
                        MessageBoxButtons.OK, MessageBoxIcon.Error);
				}
			}
		}
		catch (Exception ex)
		{
			MessageBox.Show(ex.Message, "Impact Studio",
                MessageBoxButtons.OK, MessageBoxIcon.Error);

			throw ex;
		}
	}

	private void AddSelectedTrigger(TaskDefinition taskDefinition, DateTime startDateTime)
	{
		// Index 0 builds a weekly trigger over the ticked days. Any other index builds a monthly
		// trigger, and the radio buttons choose the kind.
		if (cboRepeat.SelectedIndex == 0)
		{
			// Combines the ticked days with OR, so ticking Monday and Friday gives Monday|Friday.
			// No tick throws, and SaveTask reports it.
			DaysOfTheWeek selectedDays = (DaysOfTheWeek)0;
			if (chkMonday.Checked) selectedDays |= DaysOfTheWeek.Monday;
			if (chkTuesday.Checked) selectedDays |= DaysOfTheWeek.Tuesday;
			if (chkWednesday.Checked) selectedDays |= DaysOfTheWeek.Wednesday;
			if (chkThursday.Checked) selectedDays |= DaysOfTheWeek.Thursday;
			if (chkFriday.Checked) selectedDays |= DaysOfTheWeek.Friday;
			if (chkSaturday.Checked) selectedDays |= DaysOfTheWeek.Saturday;
			if (chkSunday.Checked) selectedDays |= DaysOfTheWeek.Sunday;

			if (selectedDays == 0)
			{
				throw new InvalidOperationException("Please select at least one day.");
			}

			// The initialiser replaces the constructor's day, so only the ticked days remain.
			WeeklyTrigger weeklyTrigger = new WeeklyTrigger(DaysOfTheWeek.Sunday)
			{
				DaysOfWeek = selectedDays,
				StartBoundary = startDateTime,
				Enabled = true
			};

			taskDefinition.Triggers.Add(weeklyTrigger);
			return;
		}

		if (rdbDayOfMonth.Checked)
		{
			// Fires on the selected day number of every month, with the initialiser values
			// replacing the constructor arguments.
			MonthlyTrigger monthlyTrigger = new MonthlyTrigger(1, MonthsOfTheYear.AllMonths)
			{
				StartBoundary = startDateTime,
				DaysOfMonth = new int[] { Convert.ToInt32(GetSelectedValue(cboDayOfMonth)) },
				Enabled = true,
				MonthsOfYear = AllMonths
			};

			taskDefinition.Triggers.Add(monthlyTrigger);
			return;
		}

		// Reached when repeat is not index 0 and the day-of-month radio is off. The casts rely on
		// PopulateCombos having filled these combos with ComboValue items holding enum values.
		MonthlyDOWTrigger monthlyDowTrigger = new MonthlyDOWTrigger(DaysOfTheWeek.Sunday, MonthsOfTheYear.AllMonths, WhichWeek.FirstWeek)
		{
			StartBoundary = startDateTime,
			DaysOfWeek = (DaysOfTheWeek)GetSelectedValue(cboMonthlyDayWeek),
			MonthsOfYear = AllMonths,
			WeeksOfMonth = (WhichWeek)GetSelectedValue(cboMonthlyOccurrence)
		};

		taskDefinition.Triggers.Add(monthlyDowTrigger);
	}

	/// <summary>
	/// Combines all twelve month flags and is assigned to both monthly trigger kinds, so they fire
	/// every month.
	/// </summary>
	private static MonthsOfTheYear AllMonths => MonthsOfTheYear.January |
		MonthsOfTheYear.February | MonthsOfTheYear.March | MonthsOfTheYear.April |
		MonthsOfTheYear.May | MonthsOfTheYear.June | MonthsOfTheYear.July |
		MonthsOfTheYear.August | MonthsOfTheYear.September |
		MonthsOfTheYear.October | MonthsOfTheYear.November |
		MonthsOfTheYear.December;

    /// <summary>
    /// Chooses the program by automation type and writes quoted arguments in the order RefreshTask
    /// reads back: a first value, pad file, user, password, then a fifth value. The AIStudio branch
    /// adds the layout file as a sixth.
    /// </summary>
    private void AddSelectedAction(TaskDefinition taskDefinition)
    {
        ExecAction execAction = new ExecAction();

        if (_automationType == Gallanex.AI.GallanexEnumorators.AutomationType.AutoReminder)
        {
			// ack. AutorunReport/ Designer
            execAction.Path = System.Windows.Forms.Application.StartupPath + "\\Plugins\\Gallanex.UI.ReportDesigner.exe";
            execAction.WorkingDirectory = System.Windows.Forms.Application.StartupPath;
            execAction.Arguments = QuoteArguments(CurrentAutoRunFileName, PadFile, usr, psw, CurrentAutoRunFileName);
        }
		else if (_automationType == Gallanex.AI.GallanexEnumorators.AutomationType.AIStudio)
        {
			// ack. AIStudio in scheduler need no credentials the are embedded in the pad file
			execAction.Path = System.Windows.Forms.Application.StartupPath + "\\Plugins\\Gallanex.UI.Scheduler.exe";
			execAction.WorkingDirectory = System.Windows.Forms.Application.StartupPath + "\\Plugins\\";
			execAction.Arguments = QuoteArguments("AIStudio=True", PadFile, usr, psw, Convert.ToString(drNotification["ID"]), currentLayoutFileName);
		}
        else
        {
			// ack. AutomationCampaign, NotificationAutomationModule/ MathScheduler
            execAction.Path = System.Windows.Forms.Application.StartupPath + "\\Plugins\\Gallanex.UI.MathScheduler.exe";
            execAction.WorkingDirectory = System.Windows.Forms.Application.StartupPath + "\\Plugins\\";
            string automationArg = GetAutomationArgument();
            execAction.Arguments = QuoteArguments(automationArg, PadFile, usr, psw, Convert.ToString(drNotification["ID"]));
        }

        taskDefinition.Actions.Add(execAction);

        // Stores the first trigger's text on the row as its schedule, except for the reminder
        // type, where the row is left unchanged. This must follow AddSelectedTrigger so that
        // Triggers[0] exists.
        if (_automationType != Gallanex.AI.GallanexEnumorators.AutomationType.AutoReminder && drNotification != null)
        {
            drNotification["Active_Schedule"] = taskDefinition.Triggers[0].ToString();
            drNotification["Active"] = true;
        }
    }

    /// <summary>
    /// Maps each known automation type to the flag passed first to the scheduler program; any other
    /// value throws. AddSelectedAction calls it only in its final branch.
    /// </summary>
    private string GetAutomationArgument()
    {
        if (_automationType == Gallanex.AI.GallanexEnumorators.AutomationType.AutoNotification)
			return "Notification=True";
        if (_automationType == Gallanex.AI.GallanexEnumorators.AutomationType.AutoMultiChannelCampaign)
			return "Campaign=True";
        if (_automationType == Gallanex.AI.GallanexEnumorators.AutomationType.AutoReminder)
			return "Reminder=True";
        if (_automationType == Gallanex.AI.GallanexEnumorators.AutomationType.AutoRun)
			return "Automation=True";
        if (_automationType == Gallanex.AI.GallanexEnumorators.AutomationType.AIStudio)
			return "AIStudio=True";

        throw new InvalidOperationException("Unsupported AutomationType " + _automationType);
    }

    /// <summary>
    /// Wraps each argument in double quotes, with null becoming empty, and joins them with spaces,
    /// so ("x", null) gives "x" "". RefreshTask finds values by counting quote characters.
    /// </summary>
    private static string QuoteArguments(params string[] arguments)
    {
        return string.Join(" ", Array.ConvertAll(arguments, argument => "\"" + (argument ?? string.Empty) + "\""));
    }

    /// <summary>
    /// Fills the server list with two fixed entries and selects the first.
    /// </summary>
    private void PopulateActivityCombos()
    {
        uiCboServers.Items.Clear();
        uiCboServers.Items.Add("Local Computer");
        uiCboServers.Items.Add("//ServerName");
        uiCboServers.SelectedIndex = 0;
	}

	/// <summary>
	/// Sets the defaults: weekdays ticked, repeat index 0, first day of month, first week, and the
	/// first day name paired with Sunday.
	/// </summary>
	private void PopulateCombos()
	{
		chkMonday.Checked = true;
		chkTuesday.Checked = true;
		chkWednesday.Checked = true;
		chkThursday.Checked = true;
		chkFriday.Checked = true;

		cboStartTime.DisplayMember = "Text";
		cboStartTime.ValueMember = "Value";
		cboStartTime.Items.Clear();

		// Adds 48 half-hour slots with values from 0 to 1410 minutes, each labelled in the current
		// culture's short time format.
		for (int i = 0; i < 24 * 60; i += 30)
		{
			cboStartTime.Items.Add(new ComboValue(DateTime.Now.Date.AddMinutes(i).ToShortTimeString(), i));
		}

		// Index 15 is the slot for 15*30 = 450 minutes, which is 07:30.
		cboStartTime.SelectedIndex = 15;
        cboRepeat.Items.Clear();
		cboRepeat.Items.Add("Daily");
		cboRepeat.Items.Add("Monthly");
		cboRepeat.SelectedIndex = 0;

		ConfigureValueCombo(cboDayOfMonth);
		cboDayOfMonth.Items.Clear();
		for (int i = 1; i <= 31; i++)
		{
			cboDayOfMonth.Items.Add(new ComboValue(GetOrdinal(i), i));
		}
		cboDayOfMonth.SelectedIndex = 0;

		ConfigureValueCombo(cboMonthlyOccurrence);
		cboMonthlyOccurrence.Items.Clear();
		cboMonthlyOccurrence.Items.Add(new ComboValue("First", WhichWeek.FirstWeek));
		cboMonthlyOccurrence.Items.Add(new ComboValue("Second", WhichWeek.SecondWeek));
		cboMonthlyOccurrence.Items.Add(new ComboValue("Third", WhichWeek.ThirdWeek));
		cboMonthlyOccurrence.Items.Add(new ComboValue("Fourth", WhichWeek.FourthWeek));
		cboMonthlyOccurrence.Items.Add(new ComboValue("Last", WhichWeek.LastWeek));
		cboMonthlyOccurrence.SelectedIndex = 0;

		ConfigureValueCombo(cboMonthlyDayWeek);
		cboMonthlyDayWeek.Items.Clear();
		// DayNames is indexed by DayOfWeek with Sunday at 0 in every culture, which matches the
		// flag order paired below.
		string[] dayNames = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames;
		cboMonthlyDayWeek.Items.Add(new ComboValue(dayNames[0], DaysOfTheWeek.Sunday));
		cboMonthlyDayWeek.Items.Add(new ComboValue(dayNames[1], DaysOfTheWeek.Monday));
		cboMonthlyDayWeek.Items.Add(new ComboValue(dayNames[2], DaysOfTheWeek.Tuesday));
		cboMonthlyDayWeek.Items.Add(new ComboValue(dayNames[3], DaysOfTheWeek.Wednesday));
		cboMonthlyDayWeek.Items.Add(new ComboValue(dayNames[4], DaysOfTheWeek.Thursday));
		cboMonthlyDayWeek.Items.Add(new ComboValue(dayNames[5], DaysOfTheWeek.Friday));
		cboMonthlyDayWeek.Items.Add(new ComboValue(dayNames[6], DaysOfTheWeek.Saturday));
		cboMonthlyDayWeek.SelectedIndex = 0;
	}

	private static void ConfigureValueCombo(ComboBox comboBox)
	{
		comboBox.DisplayMember = "Text";
		comboBox.ValueMember = "Value";
	}

	/// <summary>
	/// Returns the ComboValue payload, falling back to SelectedValue for items of other types.
	/// </summary>
	private static object GetSelectedValue(ComboBox comboBox)
	{
		if (comboBox.SelectedItem is ComboValue value)
			return value.Value;

		return comboBox.SelectedValue;
	}

	/// <summary>
	/// Leaves the selection as it is when no item's value equals the given one.
	/// </summary>
	private static void SelectComboValue(ComboBox comboBox, object value)
	{
		for (int i = 0; i < comboBox.Items.Count; i++)
		{
			if (comboBox.Items[i] is ComboValue item && Equals(item.Value, value))
			{
				comboBox.SelectedIndex = i;
				return;
			}
		}
	}

	/// <summary>
	/// Values ending in 11 to 13 take "th" before the last-digit rule applies: 1 gives 1st, 12
	/// gives 12th, 22 gives 22nd, 23 gives 23rd and 31 gives 31st.
	/// </summary>
	private static string GetOrdinal(int value)
	{
		int lastTwoDigits = value % 100;
		if (lastTwoDigits >= 11 && lastTwoDigits <= 13)
			return value + "th";

		switch (value % 10)
		{
			case 1:
				return value + "st";
			case 2:
				return value + "nd";
			case 3:
				return value + "rd";
			default:
				return value + "th";
		}
	}

	/// <summary>
	/// Returns false without inspecting any control.
	/// </summary>
	public bool UpdateActivityRecurSpec()
	{
		bool recurAttributeChanges = false;
		return recurAttributeChanges;
	}

	private void uiBtnSMTPSetup_Click(object sender, EventArgs e)
	{
		try
		{

		}
		catch
		{
		}
	}

	/// <summary>
	/// On ticking, asks for credentials and stores them encrypted for the task arguments.
	/// Cancelling unticks the box, which raises this handler again on the unticked path. The panel
	/// then follows the final state.
	/// </summary>
	private void chkIsScheduled_CheckedChanged(object sender, EventArgs e)
	{
		if (chkIsScheduled.Checked)
		{
			MessageBox.Show(
				"Requires logging into Act when is not open." + Environment.NewLine + Environment.NewLine +
				"Please enter your credentials on the next window.", "Impact Studio",
				MessageBoxButtons.OK, MessageBoxIcon.Information);

			Gallanex.AI.UI.forms.frmLogin frmLogin = new Gallanex.AI.UI.forms.frmLogin((PreferencesAI)null, PadFile, string.Empty);
			if (frmLogin.ShowDialog(this.FindForm()) == DialogResult.OK)
			{
				usr = Gallanex.AI.Pw.Encrypt(frmLogin.txtUser.Text);
				psw = Gallanex.AI.Pw.Encrypt(frmLogin.txtPassword.Text);
			}
			else
			{
				chkIsScheduled.Checked = false;
			}
		}

		pnlScheduleDetails.Enabled = chkIsScheduled.Checked;
	}

	private void cboRepeat_SelectedIndexChanged(object sender, EventArgs e)
	{
		// Index 1 brings the monthly pattern panel forward; any other index shows the daily one.
		if (cboRepeat.SelectedIndex == 1)
		{
			pnlPatternMonthly.BringToFront();
		}
		else
		{
			pnlPatternDaily.BringToFront();
		}
	}

	private void rdbDayOfMonth_CheckedChanged(object sender, EventArgs e)
	{
		UpdateMonthlyControls();
	}

	private void rdbMonthNth_CheckedChanged(object sender, EventArgs e)
	{
		UpdateMonthlyControls();
	}

	/// <summary>
	/// Enables only the inputs of the chosen monthly kind; the two nth-weekday combos follow the
	/// inverse of the day-of-month radio.
	/// </summary>
	private void UpdateMonthlyControls()
	{
		cboDayOfMonth.Enabled = rdbDayOfMonth.Checked;
		cboMonthlyOccurrence.Enabled = !rdbDayOfMonth.Checked;
		cboMonthlyDayWeek.Enabled = !rdbDayOfMonth.Checked;
	}

	/// <summary>
	/// Handlers are attached before PopulateCombos, so setting cboRepeat's index there runs
	/// cboRepeat_SelectedIndexChanged and shows the daily panel. UpdateMonthlyControls runs last to
	/// match the radio buttons' starting state.
	/// </summary>
	public usrTaskScheduleOptions()
	{
		InitializeComponent();

        this.uiBtnSMTPSetup.Click += new System.EventHandler(this.uiBtnSMTPSetup_Click);
		this.chkIsScheduled.CheckedChanged += new System.EventHandler(this.chkIsScheduled_CheckedChanged);
		this.cboRepeat.SelectedIndexChanged += new System.EventHandler(this.cboRepeat_SelectedIndexChanged);
		this.rdbDayOfMonth.CheckedChanged += new System.EventHandler(this.rdbDayOfMonth_CheckedChanged);
		this.rdbMonthNth.CheckedChanged += new System.EventHandler(this.rdbMonthNth_CheckedChanged);

		PopulateCombos();
		PopulateActivityCombos();
		UpdateMonthlyControls();
	}
}
