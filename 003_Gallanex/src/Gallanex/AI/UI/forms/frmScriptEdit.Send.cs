/*
 * Connects two send event handlers to one shared asynchronous TrySend call, so both triggers
 * follow the same send path.
 */
using System;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraRichEdit;
using DevExpress.XtraRichEdit.API.Native;
using DevExpress.XtraRichEdit.Commands;
using DevExpress.XtraRichEdit.Menu;
using Gallanex.AI;

#nullable disable
namespace Gallanex.AI.UI.forms;

public partial class frmScriptEdit : Form
{
	private async void OnSendClick(object sender, EventArgs e)
	{
		// Awaiting inside an async void handler keeps the UI thread free while TrySend runs.
		await TrySend();
	}

	private async void OnSendItemClick(object sender, EventArgs e)
	{
		await TrySend();
	}
}
