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

        private static void Raise(Control control, string method, EventArgs e) {
            typeof(Control).GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic, null, new[] { e.GetType() }, null)
                .Invoke(control, new object[] { e });
        }

        [Fact]
        public void ChartPassesMembersToItsControl() {
            using (Form form = new Form()) {
                AxTChart chart = OnForm(form, new AxTChart());
                form.Show();
                Assert.True(chart.Visible);
                int index = chart.AddSeries(TeeChart.ESeriesClass.scBox);
                Assert.Equal(0, chart.Series(index).Add(2.5, "a", 0));
                Assert.Equal(1, chart.SeriesCount);
                Assert.Equal("Series0", chart.SeriesTitleLegend(0));
                chart.Axis.Left.Maximum = 4;
                Assert.Equal(4, chart.Axis.Left.Maximum);
                chart.ClearChart();
                Assert.Equal(0, chart.SeriesCount);
                Assert.Equal(0, chart.Header.Text.Count);
            }
        }

        [Fact]
        public void MouseDownOnTheChartReachesTheHandlerWithItsButton() {
            using (Form form = new Form()) {
                AxTChart chart = OnForm(form, new AxTChart());
                form.Show();
                ITChartEvents_OnMouseDownEvent received = null;
                object sender = null;
                chart.OnMouseDown += (s, e) => { sender = s; received = e; };
                Raise(chart.Controls[0], "OnMouseDown", new MouseEventArgs(MouseButtons.Right, 1, 10, 20, 0));
                Assert.Same(chart, sender);
                Assert.Equal(TeeChart.EMouseButton.mbRight, received.button);
                Assert.Equal(10, received.x);
                Assert.Equal(20, received.y);
                Raise(chart.Controls[0], "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0));
                Assert.Equal(TeeChart.EMouseButton.mbLeft, received.button);
            }
        }

        [Fact]
        public void StopMouseEndsTheMouseAction() {
            using (Form form = new Form()) {
                AxTChart chart = OnForm(form, new AxTChart());
                form.Show();
                int ups = 0;
                chart.OnMouseUp += delegate { ups++; };
                chart.OnMouseDown += delegate { chart.StopMouse(); };
                Raise(chart.Controls[0], "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0));
                Raise(chart.Controls[0], "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0));
                Assert.Equal(0, ups);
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
                Assert.True(commander.Vertical);
                editor.EditorTitle = "Edit";
                Assert.Equal("Edit", editor.EditorTitle);
                listBox.ChartLink = chart.ChartLink;
                listBox.SelectedSeries = 0;
                Assert.Equal(0, listBox.SelectedSeries);
                previewPanel.Orientation = TeeChart.ETeePreviewPanelOrientation.ppoPortrait;
                Assert.Equal(TeeChart.ETeePreviewPanelOrientation.ppoPortrait, previewPanel.Orientation);
                Assert.True(previewPanel.PaperRect.Bottom - previewPanel.PaperRect.Top > previewPanel.PaperRect.Right - previewPanel.PaperRect.Left);
                previewer.PaperColor = System.Drawing.Color.Red;
                Assert.Equal(System.Drawing.Color.Red.ToArgb(), previewer.PaperColor.ToArgb());
                Assert.NotEqual(editor.EditorLink, previewer.PreviewerLink);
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
                listBox.SelectedSeries = 1;
                int reported = -1;
                listBox.OnDblClickSeries += (s, e) => reported = e.seriesIndex;
                Raise(listBox.Controls[0], "OnDoubleClick", EventArgs.Empty);
                Assert.Equal(1, reported);
            }
        }
    }
}
