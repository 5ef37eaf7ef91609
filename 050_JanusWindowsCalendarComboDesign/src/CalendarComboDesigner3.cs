/*
 * The designer gives a combo control a baseline snap line and resize handles on all four edges in
 * the forms designer. Before that, it attaches an assembly-resolve handler once per process, which
 * answers requests for the listed references with matching assemblies already loaded in the
 * current AppDomain. The helper upper-cases its lookup strings in place on first use, and every
 * later comparison upper-cases the other side too.
 */
using System;
using System.Collections;
using System.Reflection;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Windows.Forms.Design.Behavior;

namespace Janus.Windows.CalendarCombo.Design
{
    internal static class AssemblyLoaderHelper
    {
        private static string[] janusReferences = new string[] { "Janus.Windows.Common.v4", "Janus.Windows.CalendarCombo.v4" };
        private static string janusStrongName = "21d5517571b185bf";

        private static bool _isLoaded = false;
        /// <summary>
        /// Only the first call does any work: it normalises the lookup strings and subscribes the
        /// handler. Later calls return at once, so the handler is never attached twice.
        /// </summary>
        internal static void AttachCurrentDomainEvents()
        {
            if (!_isLoaded)
            {
                for (int i = 0; i < janusReferences.Length; i++)
                {
                    janusReferences[i] = janusReferences[i].ToUpperInvariant();
                }

                janusStrongName = janusStrongName.ToUpperInvariant();

                AppDomain c = AppDomain.CurrentDomain;
                c.AssemblyResolve += new ResolveEventHandler(app_AssemblyResolve);
                _isLoaded = true;
            }



        }

        /// <summary>
        /// Resource satellite requests and names lacking the strong-name string get null, which
        /// leaves them unresolved by this handler.
        /// </summary>
        private static Assembly app_AssemblyResolve(object sender, ResolveEventArgs args)
        {
            string assemblyName = args.Name.ToUpperInvariant();

            if (!assemblyName.Contains(".resources".ToUpperInvariant()) && assemblyName.Contains(janusStrongName))
            {
                foreach (string r in janusReferences)
                {
                    if (assemblyName.Contains(r.ToUpperInvariant()))
                    {

                        Assembly[] loadedAssemblies = AppDomain.CurrentDomain.GetAssemblies();

                        foreach (Assembly a in loadedAssemblies)
                        {
                            string n = a.FullName.ToUpperInvariant();

                            // Matching is by substring, so the version part of either name is
                            // ignored. A request for any version of CALENDARCOMBO.V4 returns the
                            // first loaded assembly whose name holds both strings.
                            if (n.Contains(janusStrongName) && n.Contains(r))
                            {
                                return a;
                            }
                        }

                    }
                }
            }
            return null;
        }
    }


    public class CalendarComboDesigner : ControlDesigner
    {
        public CalendarComboDesigner()
        {
            // Runs for every designer instance, but the helper subscribes only the first time.
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
            AutoResizeHandles = true;
        }

        #region Design Members

        /// <summary>
        /// List of SnapLines representing a CalendarCombo area.
        /// </summary>
        public override IList SnapLines
        {
            get
            {
                ArrayList list = base.SnapLines as ArrayList;
                Janus.Windows.CalendarCombo.CalendarCombo calendar = Control as Janus.Windows.CalendarCombo.CalendarCombo;
                if (calendar != null)
                {
                    // The baseline line is added only for a positive offset, so zero or negative
                    // offsets leave just the base snap lines.
                    int offset = DesignHelper.GetBaseLineOffset(calendar);
                    if (offset > 0)
                    {
                        list.Add(new SnapLine(SnapLineType.Baseline, offset, SnapLinePriority.Medium));
                    }
                }
                return list;
            }
        }

        /// <summary>
        /// Behavior of CalendarCombo control in design mode.
        /// </summary>
        public override SelectionRules SelectionRules
        {
            get
            {
                // All four edges are listed, so height can be dragged as well as width.
                return SelectionRules.Moveable | SelectionRules.Visible | SelectionRules.TopSizeable | SelectionRules.BottomSizeable | SelectionRules.LeftSizeable | SelectionRules.RightSizeable;
            }
        }

        #endregion
    }
}
