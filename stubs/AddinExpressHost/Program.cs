// Example host for 001 AddinExpress.Extensions. It does what Add-in Express does when it docks the service form into an
// Outlook window: creates the form's host objects, locks the host window, lets the form offset its position, applies
// the positions and unlocks. A plain window stands in for the Outlook window.
//   AddinExpressHost.exe [hostVersion] [inspector|explorer] [itemType] [--close-after SECONDS]
// With Word or Outlook as its first argument it hosts an Office add-in module instead (OfficeHostWindow).
using System;
using System.Drawing;
using System.Windows.Forms;
using AddinExpress.Extensions;

namespace AddinExpressHost
{
    internal static class Program
    {
        [STAThread]
        private static int Main(string[] args)
        {
            // AddinExpressHost.exe Word|Outlook ADDIN ...: the add-in module of bin/ADDIN.dll in Word or Outlook.
            if (args.Length > 1 && (args[0] == "Word" || args[0] == "Outlook"))
            {
                Application.EnableVisualStyles();
                var addin = System.Reflection.Assembly.LoadFrom(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, args[1] + ".dll"));
                Application.Run(new OfficeHostWindow(args[0], addin, args.Length > 2 ? args[2] : null, args.Length > 3 ? args[3] : null));
                return 0;
            }
            int hostVersion = args.Length > 0 ? int.Parse(args[0]) : 11;
            bool inspector = args.Length <= 1 || args[1] != "explorer";
            int itemType = args.Length > 2 && !args[2].StartsWith("--") ? int.Parse(args[2]) : 0;
            int closeAfter = Array.IndexOf(args, "--close-after") >= 0 ? int.Parse(args[Array.IndexOf(args, "--close-after") + 1]) : 0;
            AdxTaskPaneOption options = AdxTaskPaneOption.toShowBorder | AdxTaskPaneOption.toDraw2007;

            var outlookWindow = new Form { Text = "Outlook " + hostVersion + (inspector ? " item window" : " main window"), Bounds = new Rectangle(100, 100, 640, 480) };
            var form = new ADXOlServiceForm { HostVersion = hostVersion, TopLevel = false };
            form.fIsInspector = inspector;
            form.fItemType = itemType;
            form.FormBorderStyle = (options & AdxTaskPaneOption.toShowBorder) != 0 ? FormBorderStyle.FixedSingle : FormBorderStyle.None;
            form.Controls.Add(new Label { Text = "Service form, task pane options: " + options, AutoSize = true });

            form.CreateAdxObjectInstances();
            Console.WriteLine("container pane: " + form.fContainerPane.GetType().Name + ", connector connected: " + form.OSCConnected);
            form.AppWindow.ScreenPos = new AdxWindowPos { x = 100, y = 100, cx = 640, cy = 480 };
            form.ScreenPos = new AdxWindowPos { x = 0, y = 0, cx = 640, cy = 480 };

            bool locked = form.AdxLockWindowUpdate(outlookWindow.Handle);
            form.OffsetFormPosition(form.AdxLayout);
            outlookWindow.Bounds = new Rectangle(form.AppWindow.ScreenPos.x, form.AppWindow.ScreenPos.y, form.AppWindow.ScreenPos.cx, form.AppWindow.ScreenPos.cy);
            AdxWindowPos pos = form.ScreenPos;
            form.Bounds = new Rectangle(pos.x, pos.y, pos.cx, pos.cy);
            form.AdxLockWindowUpdate(IntPtr.Zero);
            Console.WriteLine("lock taken: " + locked + ", host window: " + form.AppWindow.ScreenPos + ", form: " + form.ScreenPos);

            outlookWindow.Controls.Add(form);
            form.Show();
            if (closeAfter > 0)
            {
                var timer = new Timer { Interval = closeAfter * 1000 };
                timer.Tick += (s, e) => outlookWindow.Close();
                timer.Start();
            }
            Application.Run(outlookWindow);
            return 0;
        }
    }
}
