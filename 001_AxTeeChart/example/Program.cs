// Example: a chart and its five companion controls on one form, each linked to the chart.
// Run: mono AxTeeChartExample.exe
using System;
using System.Drawing;
using System.Windows.Forms;
using AxTeeChart;

/// <summary>
/// Runs the example as one form: it docks a chart and four companion controls around the form,
/// draws two box plots from two groups of values, then passes the chart's ChartLink integer to
/// every companion control.
/// </summary>
static class Program {
    [STAThread]
    static void Main() {
        Form form = new Form();
        form.Text = "AxTeeChart example";
        form.Size = new Size(900, 640);

        AxTChart chart = new AxTChart();
        chart.Dock = DockStyle.Fill;
        AxTeeCommander commander = new AxTeeCommander();
        commander.Dock = DockStyle.Top;
        commander.Height = 36;
        AxTeeListBox listBox = new AxTeeListBox();
        listBox.Dock = DockStyle.Right;
        listBox.Width = 160;
        AxTeePreviewPanel previewPanel = new AxTeePreviewPanel();
        previewPanel.Dock = DockStyle.Bottom;
        previewPanel.Height = 180;
        AxTeeEditor editor = new AxTeeEditor();
        AxTeePreviewer previewer = new AxTeePreviewer();
        FlowLayoutPanel buttons = new FlowLayoutPanel();
        buttons.Dock = DockStyle.Bottom;
        buttons.Height = 40;
        editor.Size = previewer.Size = new Size(140, 30);
        buttons.Controls.Add(editor);
        buttons.Controls.Add(previewer);
        // The Fill control is listed first because Windows Forms docks controls in reverse order
        // of their index. Commander, buttons, preview panel and list box claim their edges first,
        // and the chart fills what remains.
        form.Controls.AddRange(new Control[] { chart, listBox, previewPanel, buttons, commander });

        // These calls go through the wrapper's ocx field, so the component must be attached by
        // this point; otherwise each one throws InvalidActiveXStateException.
        chart.Header.Text.Add("Box plots");
        chart.Axis.Left.Title.Caption = "Value";
        chart.Axis.Bottom.Title.Caption = "Group";
        double[][] groups = { new double[] { 1, 2, 3, 4, 6 }, new double[] { 2, 3, 5, 6, 8 } };
        for (int index = 0; index < groups.Length; index++) {
            TeeChart.ISeries series = chart.Series(chart.AddSeries(TeeChart.ESeriesClass.scBox));
            foreach (double value in groups[index]) series.Add(value, "", 0);
            TeeChart.IBoxPlotSeries box = series.asBoxPlot;
            box.UseCustomValues = true;
            box.Position = index + 1;
            // Indices 1, 2 and 3 take the second, third and fourth of five ascending values. For
            // the first group that gives Quartile1 2, Median 3 and Quartile3 4.
            box.Quartile1 = groups[index][1];
            box.Median = groups[index][2];
            box.Quartile3 = groups[index][3];
            box.AdjacentPoint1 = 0;
            box.AdjacentPoint3 = 4;
            // Labels go at 1 and 2 on the bottom axis, the same values Position gave the two
            // boxes, so each label lines up with its box.
            chart.Axis.Bottom.Labels.Add(index + 1, "Group " + (index + 1));
        }

        commander.ChartLink = chart.ChartLink;
        commander.EditorLink = editor.EditorLink;
        commander.PreviewerLink = previewer.PreviewerLink;
        listBox.ChartLink = chart.ChartLink;
        previewPanel.ChartLink = chart.ChartLink;
        editor.ChartLink = chart.ChartLink;
        previewer.ChartLink = chart.ChartLink;
        Application.Run(form);
    }
}
