/*
 * Exercises OBDELIXExcelTaskPanesManager, its item collection and the panes each item creates from
 * a class name, with a TestModule as owner. NewManager subscribes to OBDELIXError before SetOwner,
 * so every error the manager reports lands in the errors list, even one raised while it takes its
 * owner. The tests count and read errors from that list. Module events reach the manager only
 * through the sink it advises on the module's connection point, and TestModule.Fire calls every
 * advised sink. Steps that call Win32 report exceptions that the tests accept through
 * Win32.IsMissing.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using System.Windows.Forms;
using ObroVik.Extensions;
using ObroVik.XL;
using Xunit;

namespace ObroVik.Tests
{
    public class ExcelTaskPanesTests
    {
        /// <summary>
        /// xUnit builds a new instance of this class for each test, so every test starts with an
        /// empty list.
        /// </summary>
        private readonly List<Exception> errors = new List<Exception>();

        /// <summary>A manager owned by a module of this assembly, its errors collected.</summary>
        private OBDELIXExcelTaskPanesManager NewManager(TestModule module)
        {
            var manager = new OBDELIXExcelTaskPanesManager();
            // Records each reported exception and sets Handled on it; the tests then assert on
            // errors by index or with Assert.Single.
            manager.OBDELIXError += (s, e) => { errors.Add(e.Exception); e.Handled = true; };
            manager.SetOwner(module);
            return manager;
        }

        private static OBDELIXExcelTaskPanesCollectionItem AddItem(OBDELIXExcelTaskPanesManager manager, string className)
        {
            var item = manager.Items.Add(new OBDELIXExcelTaskPanesCollectionItem());
            item.TaskPaneClassName = className;
            item.Position = OBDELIXExcelTaskPanePosition.excelTaskPanePositionLeft;
            return item;
        }

        [Fact]
        public void CollectionHoldsEachItemOnceAndDisposesItsItems()
        {
            var manager = new OBDELIXExcelTaskPanesManager();
            var a = new OBDELIXExcelTaskPanesCollectionItem();
            var b = new OBDELIXExcelTaskPanesCollectionItem();

            // Add returns the item it was given, and adding the same item twice leaves one entry:
            // three calls, a count of 2.
            Assert.Same(a, manager.Items.Add(a));
            Assert.Same(a, manager.Items.Add(a));
            manager.Items.Add(b);
            Assert.Equal(2, manager.Items.Count);
            Assert.Equal(1, manager.Items.IndexOf(b));
            Assert.Same(manager.Items, b.Collection);
            Assert.Same(manager, manager.Items.Owner);

            // Disposing an item takes it out of its collection, which leaves a as the single
            // member.
            b.Dispose();
            Assert.False(manager.Items.Contains(b));
            Assert.Same(a, Assert.Single(manager.Items));

            // Disposing the manager disposes the items it still holds and drops the collection, so
            // Items reads null afterwards.
            manager.Dispose();
            Assert.True(a.disposed);
            Assert.Null(manager.Items);
        }

        [Fact]
        public void ItemCreatesItsPaneFromTheClassNameAndKeepsItsSettings()
        {
            var module = new TestModule();
            using (var manager = NewManager(module))
            {
                var item = AddItem(manager, "SamplePane");
                item.Tag = "orders";

                OBDELIXExcelTaskPane pane = item.CreateTaskPaneInstance();

                Assert.IsType<SamplePane>(pane);
                // With a module from this assembly as owner, the short name SamplePane resolves to
                // its full name in ObroVik.Tests. With no accepted owner the same item reads
                // unknown, as the owner test shows.
                Assert.Equal("ObroVik.Tests.SamplePane", item.AssemblyTaskPaneClassName);
                Assert.Same(pane, item.TaskPaneInstance);
                Assert.Same(item, pane.Item);
                Assert.Same(manager, pane.ExcelTaskPanesManager);
                Assert.Same(module, pane.AddinModule);
                Assert.False(pane.Visible);

                // Moving a hidden pane keeps it; switching the item off drops and disposes it.
                item.Position = OBDELIXExcelTaskPanePosition.excelTaskPanePositionRight;
                Assert.Same(pane, item.TaskPaneInstance);
                Assert.Equal("orders", item.Tag);
                // Tag and the Standard splitter are left unchanged by the position change.
                Assert.Equal(OBDELIXExcelSplitter.Standard, item.Splitter);
                item.Enabled = false;
                Assert.Null(item.TaskPaneInstance);
                Assert.True(pane.IsDisposed);
                Assert.Empty(errors);
            }
        }

        [Fact]
        public void ItemReportsASecondInstanceAndAClassThatIsNoPane()
        {
            using (var manager = NewManager(new TestModule()))
            {
                var item = AddItem(manager, "SamplePane");
                OBDELIXExcelTaskPane first = item.CreateTaskPaneInstance();

                // A second create while an instance exists returns null and reports an error; the
                // first pane is kept.
                Assert.Null(item.CreateTaskPaneInstance());
                Assert.Equal("An instance of OBDELIXExcelTaskPane already exists.", errors[0].Message);
                Assert.Same(first, item.TaskPaneInstance);

                // Changing the class name disposes the pane made from the old name before any new
                // create.
                item.TaskPaneClassName = "NotAPane";
                Assert.True(first.IsDisposed);
                // NotAPane resolves to a type that is not a pane type, so this create fails with a
                // reported error.
                Assert.Null(item.CreateTaskPaneInstance());
                Assert.Equal("The form is not OBDELIXExcelTaskPane.", errors[1].Message);

                // An unknown class is no error: there is just no pane.
                item.TaskPaneClassName = "NoSuchPane";
                Assert.Null(item.CreateTaskPaneInstance());
                Assert.Equal(2, errors.Count);
            }
        }

        [Fact]
        public void SetOwnerTakesOneAddinModuleOnly()
        {
            var manager = new OBDELIXExcelTaskPanesManager();
            manager.OBDELIXError += (s, e) => { errors.Add(e.Exception); e.Handled = true; };

            // An owner that does not derive from OBDELIXAddinModule is ignored without an error.
            // AddinModule stays null, and items cannot create panes.
            manager.SetOwner(new object());
            Assert.Null(manager.AddinModule);
            var item = AddItem(manager, "SamplePane");
            Assert.Equal("unknown", item.AssemblyTaskPaneClassName);
            Assert.Null(item.CreateTaskPaneInstance());

            var module = new TestModule();
            manager.SetOwner(module);
            manager.SetOwner(new TestModule());
            Assert.Same(module, manager.AddinModule);
            Assert.Equal("Effort set initialized owner", Assert.Single(errors).Message);
            // The second SetOwner above kept the first module and reported the single error
            // checked before. A SinkCount of 1 shows the manager advised one sink on its owner's
            // connection point; Dispose unadvises it, which brings the count back to 0.
            Assert.Equal(1, module.SinkCount);

            manager.Dispose();
            Assert.Equal(0, module.SinkCount);
        }

        [Fact]
        public void ModuleEventsReachTheManagerThroughItsConnectionPoint()
        {
            var excel = new FakeExcel { Version = "12.0" };
            var module = new TestModule { HostApplication = excel };
            // This manager is not in a using block, because the AddinBeginShutdown event below is
            // expected to tear it down.
            var manager = NewManager(module);
            int initialized = 0;
            manager.OBDELIXInitialize += (s, e) => initialized++;
            var item = AddItem(manager, "SamplePane");
            OBDELIXExcelTaskPane pane = item.CreateTaskPaneInstance();

            Assert.Same(excel, manager.ExcelAppObj);
            // Fire calls AddinInitialize on the advised sink. With version 12.0 the manager is
            // expected to report v2007, raise OBDELIXInitialize once and create its receiver
            // window.
            module.Fire(sink => sink.AddinInitialize(module, EventArgs.Empty));

            Assert.Equal(1, initialized);
            Assert.Equal(OBDELIXExcelVersion.v2007, manager.ExcelVersion);
            Assert.NotEqual(IntPtr.Zero, manager.ReceiverWindowHandle);
            // Finding Excel's window to dock into is Win32, which is not here.
            Assert.True(Win32.IsMissing(Assert.Single(errors)));

            module.Fire(sink => sink.AddinStartupComplete(module, EventArgs.Empty));
            // Begin-shutdown disposes the pane, drops Items, unadvises and releases the receiver
            // window handle, and adds no error to the one from initialize.
            module.Fire(sink => sink.AddinBeginShutdown(module, EventArgs.Empty));

            Assert.True(pane.IsDisposed);
            Assert.Single(errors);
            Assert.Null(manager.Items);
            Assert.Equal(0, module.SinkCount);
            Assert.Equal(IntPtr.Zero, manager.ReceiverWindowHandle);
        }

        [Fact]
        public void InitializeNeedsExcelOfAKnownVersion()
        {
            // HostType 2 differs from TestModule's default of 1. With it, the manager takes no
            // host application, raises no OBDELIXInitialize and reports nothing.
            var module = new TestModule { HostType = 2, HostApplication = new FakeExcel { Version = "12.0" } };
            int initialized = 0;
            using (var manager = NewManager(module))
            {
                manager.OBDELIXInitialize += (s, e) => initialized++;
                module.Fire(sink => sink.AddinInitialize(module, EventArgs.Empty));
                Assert.Null(manager.ExcelAppObj);
                Assert.Equal(0, initialized);
                Assert.Empty(errors);
            }

            // An unknown version falls back to the registry's Excel.Application, which is not here.
            module = new TestModule { HostApplication = new FakeExcel { Version = "15.0" } };
            using (var manager = NewManager(module))
            {
                module.Fire(sink => sink.AddinInitialize(module, EventArgs.Empty));
                // The version string 15.0 is not mapped, so ExcelVersion stays vUnknown and the
                // registry step yields the single reported error.
                Assert.Equal(OBDELIXExcelVersion.vUnknown, manager.ExcelVersion);
                Assert.Equal("Excel version has not defined. SetExcelVersionFromRegistry.", Assert.Single(errors).Message);
            }
        }

        [Fact]
        public void CloseButtonClickLetsThePaneDisableItsItem()
        {
            using (var manager = NewManager(new TestModule()))
            {
                var item = AddItem(manager, "SamplePane");
                OBDELIXExcelTaskPane pane = item.CreateTaskPaneInstance();
                int clicks = 0;
                // The handler asks for its item to be disabled through DisableItem. The item is
                // then switched off, which drops and disposes the pane.
                pane.OBDELIXCloseButtonClick += (s, e) => { clicks++; e.DisableItem = true; };

                // The header posts the form's handle to the receiver window, which passes it on.
                manager.DoRegionCloseButtonClick(pane.Handle);

                Assert.Equal(1, clicks);
                Assert.False(item.Enabled);
                Assert.Null(item.TaskPaneInstance);
                Assert.True(pane.IsDisposed);

                // A handle of no pane reaches no handler and is reported.
                manager.DoRegionCloseButtonClick((IntPtr)12345);
                // A handle that no pane owns makes the relay fail with a NullReferenceException.
                // The exception is reported through OBDELIXError and not thrown to this caller.
                Assert.IsType<NullReferenceException>(Assert.Single(errors));
            }
        }

        [Fact]
        public void CellEditingIsPassedToEveryPane()
        {
            using (var manager = NewManager(new TestModule()))
            {
                var events = new List<string>();
                // An item whose class does not exist has no pane. It sits first in the collection
                // and must not stop the relay to the panes after it.
                AddItem(manager, "NoSuchPane");
                for (int i = 0; i < 2; i++)
                {
                    OBDELIXExcelTaskPane pane = AddItem(manager, "SamplePane").CreateTaskPaneInstance();
                    // name is declared inside the loop, so each pair of handlers keeps its own
                    // pane0 or pane1 label.
                    string name = "pane" + i;
                    pane.OBDELIXBeforeCellEdit += (s, e) => events.Add(name + " before");
                    pane.OBDELIXAfterCellEdit += (s, e) => events.Add(name + " after");
                }

                manager.DoBeforeCellEdit();
                manager.DoAfterCellEdit();

                // For each event, the panes are visited in collection order, skipping the item
                // that has no pane.
                Assert.Equal(new[] { "pane0 before", "pane1 before", "pane0 after", "pane1 after" }, events);
            }
        }

        [Fact]
        public void BeforeShowHandlerThatHidesThePaneCancelsTheShow()
        {
            using (var manager = NewManager(new TestModule()))
            {
                OBDELIXExcelTaskPane pane = AddItem(manager, "SamplePane").CreateTaskPaneInstance();
                int shown = 0;
                // Hiding the pane from the before-show handler cancels the show before docking. No
                // Win32 error appears, unlike in the next test.
                pane.OBDELIXBeforeTaskPaneShow += (s, e) => pane.Hide();
                pane.OBDELIXAfterTaskPaneShow += (s, e) => shown++;

                pane.ObdelixXlShow(new AppWindowProperty { ItemType = (int)ObdelixItemType.XLSheet }, true);

                Assert.False(pane.Visible);
                Assert.False(pane.LockVisible);
                Assert.Equal(0, shown);
                Assert.Empty(errors);
            }
        }

        [Fact]
        public void ShowingAPaneDocksItIntoExcelThroughWin32()
        {
            using (var manager = NewManager(new TestModule()))
            {
                OBDELIXExcelTaskPane pane = AddItem(manager, "SamplePane").CreateTaskPaneInstance();
                int before = 0, shown = 0;
                pane.OBDELIXBeforeTaskPaneShow += (s, e) => before++;
                pane.OBDELIXAfterTaskPaneShow += (s, e) => shown++;

                pane.ObdelixXlShow(new AppWindowProperty { ItemType = (int)ObdelixItemType.XLSheet }, true);

                Assert.Equal(1, before);
                // Docking fails at its Win32 call and reports that error. The after-show event is
                // not raised and the pane stays hidden.
                Assert.True(Win32.IsMissing(Assert.Single(errors)));
                Assert.Equal(0, shown);
                Assert.False(pane.Visible);
                // The layout key is the name of the item's position, here the left position that
                // AddItem sets.
                Assert.Equal("excelTaskPanePositionLeft", pane.ObdelixLayoutKey());
            }
        }

        [Fact]
        public void PostedMessageArrivesLaterThroughTheMessageQueue()
        {
            using (var manager = NewManager(new TestModule()))
            {
                OBDELIXExcelTaskPane pane = AddItem(manager, "SamplePane").CreateTaskPaneInstance();
                OBDELIXPostMessageReceivedEventArgs received = null;
                IntPtr wParam = IntPtr.Zero, lParam = IntPtr.Zero;
                pane.OBDELIXPostMessageReceived += (s, e) => { received = e; wParam = e.WParam; lParam = e.LParam; };

                // OBDELIXPostMessage only queues the message, so the handler has not run when the
                // call returns.
                pane.OBDELIXPostMessage((IntPtr)5, (IntPtr)7);
                Assert.Null(received);
                // Pumps the WinForms message queue up to 200 times with 10 ms sleeps, about 2
                // seconds at most, and stops as soon as the handler has run.
                for (int i = 0; i < 200 && received == null; i++)
                {
                    Application.DoEvents();
                    Thread.Sleep(10);
                }

                Assert.Equal((IntPtr)5, wParam);
                Assert.Equal((IntPtr)7, lParam);
            }
        }
    }
}
