// A1 and A2: the wrappers on a form pass their members to the hosted controls, and the chart's
// mouse events reach the wrapper's handlers.
using System;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace AxTeeChart.Tests {
    public class WrapperTests {

        private static T OnForm<T>(Form form, T control) where T : Control {
            form.Controls.Add(control);
            return control;
        }

        /// <summary>
        /// Finds the protected Control method by its name and exact argument type, then invokes it
        /// on the given control, so that control's override runs as it would for a real mouse or
        /// click message.
        /// </summary>
        private static void Raise(Control control, string method, EventArgs e) {
            typeof(Control).GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic, null, new[] { e.GetType() }, null)
                .Invoke(control, new object[] { e });
        }

        [Fact]
        public void ChartPassesMembersAndRaisesMouseDown() {
            using (Form form = new Form()) {
                // OnForm returns the control it adds, so each wrapper is created, placed on the
                // form and kept in a local in one step.
                AxTChart chart = OnForm(form, new AxTChart());
                form.Show();
                chart.AddSeries(TeeChart.ESeriesClass.scBox);
                Assert.Equal(1, chart.SeriesCount);
                ITChartEvents_OnMouseDownEvent received = null;
                object sender = null;
                chart.OnMouseDown += (s, e) => { sender = s; received = e; };
                // Controls[0] is the hosted chart, which the AxHost base adds as its only child.
                // The right button at (10, 20) must come back as mbRight with the same
                // coordinates, and the sender must be the wrapper, not the hosted chart.
                Raise(chart.Controls[0], "OnMouseDown", new MouseEventArgs(MouseButtons.Right, 1, 10, 20, 0));
                Assert.Same(chart, sender);
                Assert.Equal(TeeChart.EMouseButton.mbRight, received.button);
                Assert.Equal(10, received.x);
                Assert.Equal(20, received.y);
            }
        }

        [Fact]
        public void CompanionsPassMembersToTheirControls() {
            using (Form form = new Form()) {
                AxTChart chart = OnForm(form, new AxTChart());
                AxTeeCommander commander = OnForm(form, new AxTeeCommander());
                AxTeeEditor editor = OnForm(form, new AxTeeEditor());
                AxTeeListBox listBox = OnForm(form, new AxTeeListBox());
                AxTeePreviewPanel previewPanel = OnForm(form, new AxTeePreviewPanel());
                AxTeePreviewer previewer = OnForm(form, new AxTeePreviewer());
                form.Show();
                chart.AddSeries(TeeChart.ESeriesClass.scBox);

                commander.Vertical = true;
                // Each companion is checked the same way: set the member on the wrapper, then read
                // it back from the hosted control at Controls[0].
                Assert.True(((TeeChart.TeeCommander)commander.Controls[0]).Vertical);
                editor.EditorTitle = "Edit";
                Assert.Equal("Edit", ((TeeChart.TeeEditor)editor.Controls[0]).EditorTitle);
                // The list box follows the chart through its link number, so the one series added
                // above gives exactly one list item.
                listBox.ChartLink = chart.ChartLink;
                Assert.Equal(1, ((ListBox)listBox.Controls[0]).Items.Count);
                previewPanel.Orientation = TeeChart.ETeePreviewPanelOrientation.ppoPortrait;
                Assert.Equal(TeeChart.ETeePreviewPanelOrientation.ppoPortrait, ((TeeChart.TeePreviewPanel)previewPanel.Controls[0]).Orientation);
                ITeePreviewPanelEvents_OnChangeMarginsEvent margins = null;
                previewPanel.OnChangeMargins += (s, e) => { margins = e; e.disableProportional = true; };
                bool disableProportional = false;
                // The multicaster is called directly, as the hosted panel's event source would
                // call it. Bottom is its last margin argument, 4, and the handler's write to
                // e.disableProportional must come back through the ref argument.
                new AxTeePreviewPanelEventMulticaster(previewPanel).OnChangeMargins(ref disableProportional, 1, 2, 3, 4);
                Assert.Equal(4, margins.bottom);
                Assert.True(disableProportional);
                previewer.PaperColor = System.Drawing.Color.Red;
                // An OLE colour keeps red in the low byte, so Color.Red becomes 0x0000FF on the
                // hosted previewer.
                Assert.Equal(0x0000FFu, ((TeeChart.TeePreviewer)previewer.Controls[0]).PaperColor);
            }
        }

        [Fact]
        public void ListBoxDoubleClickReportsTheSeries() {
            using (Form form = new Form()) {
                AxTChart chart = OnForm(form, new AxTChart());
                AxTeeListBox listBox = OnForm(form, new AxTeeListBox());
                form.Show();
                chart.AddSeries(TeeChart.ESeriesClass.scBox);
                chart.AddSeries(TeeChart.ESeriesClass.scLine);
                listBox.ChartLink = chart.ChartLink;
                // Index 1 is the second series, the line, so the double-click must report 1, not
                // the first series' 0.
                listBox.SelectedSeries = 1;
                int reported = -1;
                listBox.OnDblClickSeries += (s, e) => reported = e.seriesIndex;
                Raise(listBox.Controls[0], "OnDoubleClick", EventArgs.Empty);
                Assert.Equal(1, reported);
            }
        }
    }
}
