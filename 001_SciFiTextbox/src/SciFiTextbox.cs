/*
 * A TextBox that holds a numeric Value in metric units and shows it, with a unit label, in either
 * metric or English units. Value, Metric, MetricUnits, Factor and NumFormat share state, and each
 * setter that changes how the number looks rebuilds Text from the stored metric value. "°C" uses
 * the Fahrenheit formula instead of Factor. Setting MetricUnits picks EnglishUnits and Factor from
 * a fixed table. Typing is filtered key by key; on focus the unit label is stripped for editing,
 * and on leaving the text is parsed, checked against MinValue and MaxValue in the displayed units,
 * and converted back into Value.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace SciFiTextbox
{
    public class SciFiTextbox : TextBox
    {
        /// <summary>
        /// Handlers are attached before the properties are set. MinValue and MaxValue are set while
        /// Value is still 0, so neither clamps anything. Metric changes from its default false to
        /// true, so its change branch runs. Text is cleared last, so the box starts empty instead
        /// of showing the "0.00" that the setters wrote.
        /// </summary>
        public SciFiTextbox()
        {
            this.KeyPress += SciFiTextbox_KeyPress;
            this.Enter += SciFiTextbox_Enter;
            this.Leave += SciFiTextbox_Leave;

            // This call is required by the Windows Form Designer.
            InitializeComponent();

            MinValue = 0;
            MaxValue = 100;
            NumFormat = "0.00";
            Metric = true;
            Factor = 1;
            Value = 0;
            Text = "";
        }

        // Required by the Component Designer
        private System.ComponentModel.IContainer Components;
        // NOTE: The following procedure is required by the Component Designer
        // It can be modified using the Component Designer.
        // Do not modify it using the code editor.
        private void InitializeComponent()
        {
            Components = new System.ComponentModel.Container();
        }
        /// <summary>
        /// Always stored in metric units (°C for temperatures); the English figure is only worked
        /// out for display.
        /// </summary>
        private double _Value;

        public double Value
        {
            get
            {
                return _Value;
            }
            set
            {
                // Values outside MinValue..MaxValue are ignored: the old value and text stay and
                // no message is shown. With range 0..100, setting 150 leaves Value unchanged.
                if (value >= MinValue & value <= MaxValue)
                {
                    _Value = value;
                    // For non-temperature units the English figure is Value times Factor: 10 kg
                    // with Factor 2.20462 and format "0.00" shows "22.05 lb".
                    if (MetricUnits != "°C")
                    {

                        if (!Metric)
                        {
                            Text = Strings.Format(_Value * Factor, NumFormat) + " " + EnglishUnits;
                        }
                        else
                        {
                            Text = Strings.Format(_Value, NumFormat) + " " + MetricUnits;
                        }
                    }
                    // temperature code
                    else
                    {
                        // Fahrenheit is 1.8·C+32, so Value 100 shows "212.00 °F"; Factor is not
                        // used here.
                        if (!Metric)
                        {
                            Text = Strings.Format(1.8 * _Value + 32, NumFormat) + " °F";
                        }
                        else
                        {
                            Text = Strings.Format(_Value, NumFormat) + " °C";
                        }
                    }
                }
            }
        }

        private bool _Metric;

        public bool Metric
        {
            get
            {
                return _Metric;
            }
            set
            {
                // Only a real change redraws, so setting the mode it already has does nothing.
                // Switching mode changes only the display; the stored Value is never converted.
                if (value != _Metric)
                {
                    if (MetricUnits != "°C") // it's not a temperature
                    {
                        if (value == false)
                        {
                            Text = Strings.Format(Value * Factor, NumFormat) + " " + EnglishUnits;
                        }
                        else
                        {
                            Text = Strings.Format(Value, NumFormat) + " " + MetricUnits;
                        }
                        _Metric = value;
                    }
                    else // it is a temperature
                    {
                        if (value == false)
                        {
                            Text = Strings.Format(1.8 * Value + 32, NumFormat) + " °F";
                        }
                        else
                        {
                            Text = Strings.Format(Value, NumFormat) + " °C";
                        }
                        _Metric = value;
                    }
                }
            }
        }


        private string _MetricUnits;
        public string MetricUnits
        {
            get
            {
                return _MetricUnits;
            }
            set
            {
                _MetricUnits = value;
                // Null units clear the English label and reset Factor to 1, so both modes show the
                // same number.
                if (Information.IsNothing(value))
                {
                    EnglishUnits = "";
                    Factor = 1;
                }
                else
                {
                    // Matching is case-insensitive, so "KG" picks the kg row, while _MetricUnits
                    // keeps the caller's spelling. When Metric is false, each assignment to Factor
                    // below already redraws Text.
                    switch (value.ToLower())
                    {
                        case "":
                            {
                                EnglishUnits = "";
                                Factor = 1;
                                break;
                            }

                        case "kg":
                            {
                                EnglishUnits = "lb";
                                Factor = kg2lb; // convert kg to lb
                                break;
                            }

                        case "kg/d":
                            {
                                EnglishUnits = "lb/d";
                                Factor = kg2lb; // convert kg to lb
                                break;
                            }

                        case "m":
                            {
                                EnglishUnits = "ft";
                                Factor = m2ft; // convert m to ft
                                break;
                            }

                        case "m/d":
                            {
                                EnglishUnits = "ft/d";
                                Factor = m2ft; // convert m to ft
                                break;
                            }

                        case "cm":
                            {
                                EnglishUnits = "in";
                                Factor = cm2in; // convert cm to in
                                break;
                            }

                        case "cm/d":
                            {
                                EnglishUnits = "in/d";
                                Factor = cm2in; // convert cm to in
                                break;
                            }

                        case "g":
                            {
                                EnglishUnits = "lb";
                                // 1 g is 0.0022046198 lb, so 500 g shows as about "1.10 lb" under
                                // "0.00".
                                Factor = 0.0022046198f; // convert g to lb
                                break;
                            }

                        case "g/d":
                            {
                                EnglishUnits = "lb/d";
                                Factor = 0.0022046198f; // convert g to lb
                                break;
                            }

                        case "kph":
                            {
                                EnglishUnits = "mph";
                                Factor = kph2mph; // convert kph to mph
                                break;
                            }

                        // Factor stays 1 because temperatures are converted with the 1.8·C+32
                        // formula rather than with Factor.
                        case "°c":
                            {
                                EnglishUnits = "°F";
                                Factor = 1;
                                break;
                            }

                        // Units not in the table keep Factor 1 and show the same label in both
                        // modes.
                        default:
                            {
                                EnglishUnits = value;
                                Factor = 1;
                                break;
                            }
                    }
                }

                // Text is rebuilt here because the unit label changes even when Factor does not.
                if (value != "°C") // it's not a temperature
                {
                    if (_Metric == false)
                    {
                        Text = Strings.Format(Value * Factor, NumFormat) + " " + EnglishUnits;
                    }
                    else
                    {
                        Text = Strings.Format(Value, NumFormat) + " " + _MetricUnits;
                    }
                }
                else // it is a temperature
                {
                    if (_Metric == false)
                    {
                        Text = Strings.Format(1.8 * Value + 32, NumFormat) + " °F";
                    }
                    else
                    {
                        Text = Strings.Format(Value, NumFormat) + " °C";
                    }
                }
            }
        }


        private string _EnglishUnits;

        public string EnglishUnits
        {
            get
            {
                return _EnglishUnits;
            }
            set
            {
                _EnglishUnits = value;
            }
        }

        private float _Factor;
        public float Factor
        {
            get
            {
                return _Factor;
            }
            set
            {
                _Factor = value;
                // Only the English display depends on Factor, so metric text is left as it is.
                if (Metric == false)
                {
                    Text = Strings.Format(Value * _Factor, NumFormat) + " " + EnglishUnits;
                }
            }
        }



        private string _NumFormat;

        public string NumFormat
        {
            get
            {
                return _NumFormat;
            }
            set
            {
                // Only these seven patterns, with 0 to 6 decimal places, are accepted. Anything
                // else shows a message box and keeps the previous format, and Text is not redrawn.
                switch (value)
                {
                    case "0":
                    case "0.0":
                    case "0.00":
                    case "0.000":
                    case "0.0000":
                    case "0.00000":
                    case "0.000000":
                        {
                            _NumFormat = value;
                            if (MetricUnits != "°C")
                            {
                                if (Metric == false)
                                {
                                    Text = Strings.Format(Value * Factor, _NumFormat) + " " + EnglishUnits;
                                }
                                else
                                {
                                    Text = Strings.Format(Value, _NumFormat) + " " + MetricUnits;
                                }
                            }
                            else // temperature code
                            {
                                if (Metric == false)
                                {
                                    Text = Strings.Format(1.8 * Value + 32, _NumFormat) + " °F";
                                }
                                else
                                {
                                    Text = Strings.Format(Value, _NumFormat) + " °C";
                                }
                            }

                            break;
                        }

                    default:
                        {
                            Interaction.MsgBox("The NumFormat property must be in the following format 0, 0.0, 0.00, ... 0.000000", MsgBoxStyle.Information, "Invalid Entry");
                            break;
                        }
                }
            }
        }

        private double _minValue;

        public double MinValue
        {
            get
            {
                return _minValue;
            }
            set
            {
                // Raising the minimum pulls Value up to it through the Value setter. If the new
                // minimum is above MaxValue, that assignment falls outside the range and is
                // ignored.
                _minValue = value;
                if (Value < _minValue)
                {
                    Value = _minValue;
                }
            }
        }

        private double _maxValue;

        public double MaxValue
        {
            get
            {
                return _maxValue;
            }
            set
            {
                // Lowering the maximum pulls Value down the same way: Value 80 with MaxValue set
                // to 50 becomes 50.
                _maxValue = value;
                if (Value > _maxValue)
                {
                    Value = _maxValue;
                }
            }
        }
        /// <summary>
        /// Filters typed characters. Setting KeyAscii to 0 marks a key as rejected, and the result
        /// becomes e.Handled at the end so the TextBox drops that key. Backspace, Enter and digits
        /// always pass, and any character not listed is blocked.
        /// </summary>
        private void SciFiTextbox_KeyPress(object sender, KeyPressEventArgs e)
        {
            int KeyAscii = Strings.Asc(e.KeyChar);
            switch (KeyAscii)
            {
                case 8: // BACKSPACE
                    {
                        break;
                    }

                case 13: // ENTER
                    {
                        break;
                    }

                case 44: // COMMA
                    {
                        // InStr returns a 1-based position, or 0 when the text is absent. A
                        // positive result means a comma is already present, so a second one is
                        // rejected.
                        if (Strings.InStr(Text, ",", CompareMethod.Binary) > 0)
                        {
                            KeyAscii = 0;
                        }

                        break;
                    }

                case 45: // NEGATIVE SIGN
                    {
                        // A minus sign is refused when the range has no negatives, when one is
                        // already typed, or when the caret is not at the start.
                        if (MinValue >= 0)
                        {
                            KeyAscii = 0;
                        }
                        else if (Strings.InStr(Text, "-", CompareMethod.Binary) > 0)
                        {
                            KeyAscii = 0;
                        }
                        // The minus sign (-) can appear only ahead of the number.
                        else if ((this.SelectionStart != 0))
                        {
                            KeyAscii = 0;
                        }

                        break;
                    }

                case 46: // PERIOD
                    {
                        // A whole-number format has no decimals, so the period is refused;
                        // otherwise only one period is allowed.
                        if (NumFormat == "0")
                        {
                            KeyAscii = 0;
                        }
                        else if (Strings.InStr(Text, ".", CompareMethod.Binary) > 0)
                        {
                            KeyAscii = 0;
                        }

                        break;
                    }

                case 48: // DIGITS 0-9
                case 49:
                case 50:
                case 51:
                case 52:
                case 53:
                case 54:
                case 55:
                case 56:
                case 57:
                    {
                        // use default values
                        break;
                    }

                default:
                    {
                        // No other characters are valid
                        KeyAscii = 0;
                        break;
                    }
            }

            if (KeyAscii == 0)
            {
                e.Handled = true;
            }
            else
            {
                e.Handled = false;
            }
        }



        /// <summary>
        /// On focus the unit label is dropped and the number is shown in the current display
        /// system, so the key filter sees only the number. Metric shows Value itself; English shows
        /// °F for temperatures and Value times Factor otherwise.
        /// </summary>
        private void SciFiTextbox_Enter(object sender, EventArgs e)
        {
            // this code highlights entire selection when the textbox is entered
            if (Metric)
            {
                Text = Strings.Format(Value, NumFormat);
            }
            else if (MetricUnits == "°C")
            {
                Text = Strings.Format(1.8 * Value + 32, NumFormat);
            }
            else
            {
                Text = Strings.Format(Value * Factor, NumFormat);
            }
            // Selecting all the text lets the first keystroke replace the whole number.
            this.SelectionStart = 0;
            this.SelectionLength = Text.Length;
        }
        private void SciFiTextbox_Leave(object sender, EventArgs e)
        {
            // Parses the edited text and writes it back into Value. Limits are checked in the
            // displayed units: in English mode they are multiplied by Factor, so kg limits of
            // 0..100 become 0..220.46 lb.
            double UserInput = 0;
            double Conversion = 0;
            string OtherUnits = string.Empty;
            try
            {
                // Text must hold a plain number here. Any failure to parse jumps to the catch,
                // which leaves Text and Value as they are.
                UserInput = Conversions.ToDouble(Text);
                if (Metric)
                {
                    Conversion = 1;
                    OtherUnits = MetricUnits;
                }
                else
                {
                    Conversion = Factor;
                    OtherUnits = EnglishUnits;
                }
                if (MetricUnits != "°C") // not a temperature code
                {
                    if (UserInput < Conversion * MinValue)
                    {
                        Interaction.MsgBox("The minimum value is " + Strings.Format(Conversion * MinValue, NumFormat) + " " + OtherUnits, MsgBoxStyle.Information, "Invalid Entry");
                        // When input is rejected, the previous Value is shown again in the same
                        // units.
                        Text = Strings.Format(Conversion * Value, NumFormat) + " " + OtherUnits;
                    }
                    else if (UserInput > Conversion * MaxValue)
                    {
                        Interaction.MsgBox("The maximum value is " + Strings.Format(Conversion * MaxValue, NumFormat) + " " + OtherUnits, MsgBoxStyle.Information, "Invalid Entry");
                        Text = Strings.Format(Conversion * Value, NumFormat) + " " + OtherUnits;
                    }
                    else
                    {
                        Text = Strings.Format(Conversion * UserInput, NumFormat) + " " + OtherUnits;
                        // Value is kept in metric, so English input is divided by Factor: 50 lb
                        // becomes about 22.68 kg. Assigning Value runs its setter, which rewrites
                        // Text from the stored value.
                        if (Metric)
                        {
                            Value = UserInput;
                        }
                        else
                        {
                            Value = (1 / Conversion) * UserInput;
                        }
                    }
                }
                // temperature codes
                else if (Metric)
                {
                    if (UserInput < MinValue)
                    {
                        Interaction.MsgBox("The minimum value is " + Strings.Format(MinValue, NumFormat) + " " + OtherUnits, MsgBoxStyle.Information, "Invalid Entry");
                        Text = Strings.Format(Value, NumFormat) + " " + OtherUnits;
                    }
                    else if (UserInput > MaxValue)
                    {
                        Interaction.MsgBox("The maximum value is " + Strings.Format(MaxValue, NumFormat) + " " + OtherUnits, MsgBoxStyle.Information, "Invalid Entry");
                        Text = Strings.Format(Value, NumFormat) + " " + OtherUnits;
                    }
                    else
                    {
                        Text = Strings.Format(UserInput, NumFormat) + " " + OtherUnits;
                        Value = UserInput;
                    }
                }
                else
                {
                    // °F input is turned back into °C before the check, so 212 becomes 100. The
                    // messages show the limits converted to °F.
                    if ((1.0d / 1.8d) * (UserInput - 32) < MinValue)
                    {
                        Interaction.MsgBox("The minimum value is " + Strings.Format(1.8 * MinValue + 32, NumFormat) + " " + OtherUnits, MsgBoxStyle.Information, "Invalid Entry");
                        Text = Strings.Format(1.8 * Value + 32, NumFormat) + " " + OtherUnits;
                    }
                    else if ((1.0d / 1.8d) * (UserInput - 32) > MaxValue)
                    {
                        Interaction.MsgBox("The maximum value for this variable is: " + Strings.Format(1.8 * MaxValue + 32, NumFormat) + " " + OtherUnits, MsgBoxStyle.Information, "Invalid Entry");
                        Text = Strings.Format(1.8 * Value + 32, NumFormat) + " " + OtherUnits;
                    }
                    else
                    {
                        Text = Strings.Format(UserInput, NumFormat) + " " + OtherUnits;
                        // Stored in °C; the Value setter then redraws Text in °F.
                        Value = (1.0d / 1.8d) * (UserInput - 32);
                    }
                }
            }
            catch (Exception)
            {
                Interaction.MsgBox("Invalid entry", MsgBoxStyle.Information, "Invalid Entry");
            }
        }

        /// <summary>
        /// These constants are floats, so Factor carries single precision. The gram factor is
        /// written inline in MetricUnits.
        /// </summary>
        private const float kg2lb = 2.20462f;
        private const float cm2in = 0.39370078f;
        private const float m2ft = 3.28084f;
        /// <summary>
        /// 100 kph shows as about "62.14 mph" under "0.00".
        /// </summary>
        private const float kph2mph = 0.621371f;
    }
}
