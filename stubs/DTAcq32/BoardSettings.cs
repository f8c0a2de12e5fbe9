/*
 * The user's setting for the simulated board that replaces the data acquisition hardware: the
 * environment variable SRE_SIMULATED_BOARD, a list of name=value items separated by semicolons:
 *   boards=N                          number of boards, named SimBoard0 .. SimBoard(N-1) (default 1)
 *   chK=mean,amplitude,frequency,noise  analog input channel K: volts, volts, hertz, volts rms
 *   ch=mean,amplitude,frequency,noise   every channel not named (default 0,1,1,0)
 *   din=V                             digital input port value until the output port writes (default 0)
 * Example: SRE_SIMULATED_BOARD="boards=2;ch0=2.5,0.5,1,0.01;ch1=-1,0,0,0.05"
 */
namespace DTAcq32StandIn
{
    using System;
    using System.Collections.Generic;
    using System.Globalization;

    public sealed class BoardSettings
    {
        public const string Variable = "SRE_SIMULATED_BOARD";

        public struct Channel
        {
            public double Mean, Amplitude, Frequency, Noise;
        }

        private readonly Dictionary<int, Channel> channels = new Dictionary<int, Channel>();
        private Channel other = new Channel { Mean = 0, Amplitude = 1, Frequency = 1, Noise = 0 };

        public string[] BoardNames { get; private set; }

        public int DigitalInput { get; private set; }

        public Channel For(int channel)
        {
            Channel c;
            return this.channels.TryGetValue(channel, out c) ? c : this.other;
        }

        public static BoardSettings Read()
        {
            BoardSettings settings = new BoardSettings();
            int boards = 1;
            string text = Environment.GetEnvironmentVariable(Variable) ?? string.Empty;
            foreach (string item in text.Split(';'))
            {
                string[] pair = item.Split(new[] { '=' }, 2);
                if (pair.Length != 2)
                {
                    continue;
                }
                string key = pair[0].Trim().ToLowerInvariant(), value = pair[1].Trim();
                if (key == "boards")
                {
                    boards = Math.Max(0, Math.Min(100, int.Parse(value, CultureInfo.InvariantCulture)));
                }
                else if (key == "din")
                {
                    settings.DigitalInput = int.Parse(value, CultureInfo.InvariantCulture) & 0xFF;
                }
                else if (key.StartsWith("ch", StringComparison.Ordinal))
                {
                    string[] v = value.Split(',');
                    Channel c = new Channel();
                    double[] numbers = new double[4];
                    for (int i = 0; i < 4; i++)
                    {
                        numbers[i] = i < v.Length && v[i].Trim().Length > 0 ? double.Parse(v[i], CultureInfo.InvariantCulture) : 0;
                    }
                    c.Mean = numbers[0];
                    c.Amplitude = numbers[1];
                    c.Frequency = numbers[2];
                    c.Noise = numbers[3];
                    if (key == "ch")
                    {
                        settings.other = c;
                    }
                    else
                    {
                        settings.channels[int.Parse(key.Substring(2), CultureInfo.InvariantCulture)] = c;
                    }
                }
            }
            settings.BoardNames = new string[boards];
            for (int i = 0; i < boards; i++)
            {
                settings.BoardNames[i] = "SimBoard" + i.ToString(CultureInfo.InvariantCulture);
            }
            return settings;
        }
    }
}
