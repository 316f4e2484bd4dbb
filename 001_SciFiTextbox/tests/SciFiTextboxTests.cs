using System;
using System.Globalization;
using System.Threading;
using System.Windows.Forms;
using Xunit;

// Tests of the SciFiTextbox control. None of them reaches a path that calls Interaction.MsgBox
// (a bad NumFormat, an out-of-range or unparsable entry on Leave): a message box blocks the run.
public class SciFiTextboxTests
{
    // Raises the control's Leave and KeyPress events the way a form does, through the
    // protected On* methods, so the control's own handlers run.
    private class Box : SciFiTextbox.SciFiTextbox
    {
        public void TabAway() => OnLeave(EventArgs.Empty);

        public bool Refuses(char key)
        {
            var e = new KeyPressEventArgs(key);
            OnKeyPress(e);
            return e.Handled;
        }
    }

    // The control formats and parses with the current culture; pin it on the thread that runs
    // the test.
    private static Box NewBox(string metricUnits)
    {
        Thread.CurrentThread.CurrentCulture = new CultureInfo("en-US");
        return new Box { MetricUnits = metricUnits };
    }

    [Fact]
    public void ShowsMetricValueThenImperialConversion()
    {
        var box = NewBox("kg");
        box.Value = 10;
        Assert.Equal("10.00 kg", box.Text);

        box.Metric = false;
        Assert.Equal("22.05 lb", box.Text);
    }

    [Theory]
    [InlineData("kg", "lb", 2.20462)]
    [InlineData("m", "ft", 3.28084)]
    [InlineData("cm", "in", 0.3937008)]
    [InlineData("g", "lb", 0.00220462)]
    [InlineData("kph", "mph", 0.621371)]
    [InlineData("°C", "°F", 1.0)]
    public void MetricUnitsSetsImperialUnitAndFactor(string metric, string imperial, double factor)
    {
        var box = NewBox(metric);
        Assert.Equal(imperial, box.EnglishUnits);
        Assert.Equal(factor, box.Factor, factor * 1e-6);
    }

    [Fact]
    public void CelsiusShowsAsFahrenheitByOffsetNotFactor()
    {
        var box = NewBox("°C");
        box.Value = 25;
        Assert.Equal("25.00 °C", box.Text);

        box.Metric = false;
        Assert.Equal("77.00 °F", box.Text);   // 1.8 * 25 + 32; a factor of 1 would give 25.00
    }

    [Fact]
    public void LimitsClampValueAndOutOfRangeValueIsDropped()
    {
        var box = NewBox("kg");
        box.Value = 60;
        box.MaxValue = 50;
        Assert.Equal(50, box.Value);
        Assert.Equal("50.00 kg", box.Text);

        box.Value = 5;
        box.MinValue = 20;
        Assert.Equal(20, box.Value);
        Assert.Equal("20.00 kg", box.Text);

        box.Value = 70;   // above MaxValue: ignored, Value and Text stay as they were
        Assert.Equal(20, box.Value);
        Assert.Equal("20.00 kg", box.Text);
    }

    [Fact]
    public void LeaveStoresTypedPoundsAsKilograms()
    {
        var box = NewBox("kg");
        box.Metric = false;
        box.Text = "22.0462";
        box.TabAway();
        Assert.Equal(10.0, box.Value, 1e-4);
    }

    [Fact]
    public void LeaveStoresTypedFahrenheitAsCelsius()
    {
        var box = NewBox("°C");
        box.Metric = false;
        box.Text = "77";
        box.TabAway();
        Assert.Equal(25.0, box.Value, 1e-9);
        Assert.Equal("77.00 °F", box.Text);
    }

    [Fact]
    public void KeyPressFilterPassesDigitsAndRefusesOtherKeys()
    {
        var box = NewBox("kg");
        box.Text = "12";
        Assert.False(box.Refuses('7'));
        Assert.True(box.Refuses('a'));
        Assert.False(box.Refuses('.'));   // first period

        box.Text = "12.5";
        Assert.True(box.Refuses('.'));    // second period

        Assert.True(box.Refuses('-'));    // MinValue is 0
        box.MinValue = -10;
        box.Text = "";
        Assert.False(box.Refuses('-'));
    }
}
