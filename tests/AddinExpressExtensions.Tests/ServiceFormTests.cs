using System;
using AddinExpress.Extensions;
using Xunit;

namespace AddinExpressExtensions.Tests
{
    public class ServiceFormTests
    {
        // The framework docks the service form: it creates the host objects, then lets the form offset its position.
        [Fact]
        public void DockingInAnOutlook2003ItemWindowNudgesFormAndHostUp()
        {
            var form = new ADXOlServiceForm { HostVersion = 11 };
            form.fIsInspector = true;
            form.CreateAdxObjectInstances();
            form.AppWindow.ScreenPos = new AdxWindowPos { y = 100, cy = 480 };
            form.ScreenPos = new AdxWindowPos { y = 0, cy = 480 };

            form.OffsetFormPosition(form.AdxLayout);

            Assert.IsType<AdxContainerPaneOL>(form.fContainerPane);
            AdxWindowPos pos = form.ScreenPos;
            Assert.Equal(-1, pos.y);
            Assert.Equal(99, form.AppWindow.ScreenPos.y);
            Assert.Equal(481, form.AppWindow.ScreenPos.cy);
        }

        [Fact]
        public void Outlook2013GetsItsOwnPaneAndKeepsPosition()
        {
            var form = new ADXOlServiceForm { HostVersion = 15 };
            form.fIsInspector = true;
            form.CreateAdxObjectInstances();
            form.AppWindow.ScreenPos = new AdxWindowPos { y = 100 };

            form.OffsetFormPosition(form.AdxLayout);

            Assert.IsType<AdxContainerPaneOL2013>(form.fContainerPane);
            Assert.Equal(100, form.AppWindow.ScreenPos.y);
        }

        [Fact]
        public void ItemType13KeepsPosition()
        {
            var form = new ADXOlServiceForm { HostVersion = 11 };
            form.fIsInspector = true;
            form.fItemType = 13;
            form.CreateAdxObjectInstances();
            form.AppWindow.ScreenPos = new AdxWindowPos { y = 100 };

            form.OffsetFormPosition(form.AdxLayout);

            Assert.Equal(100, form.AppWindow.ScreenPos.y);
        }

        [Fact]
        public void Outlook2010AndLaterSkipTheWindowLock()
        {
            var older = new ADXOlServiceForm { HostVersion = 11 };
            var newer = new ADXOlServiceForm { HostVersion = 14 };
            WindowsAPI.APILockWindowUpdate(IntPtr.Zero);

            Assert.True(newer.AdxLockWindowUpdate(new IntPtr(7)));
            Assert.Equal(IntPtr.Zero, WindowsAPI.LockedWindow);
            Assert.True(older.AdxLockWindowUpdate(new IntPtr(7)));
            Assert.Equal(new IntPtr(7), WindowsAPI.LockedWindow);
            WindowsAPI.APILockWindowUpdate(IntPtr.Zero);
        }
    }
}
