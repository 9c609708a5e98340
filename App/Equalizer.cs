/*
 * Ten-band peaking equalizer for two channels, built on the bd base. Each band has a fixed centre
 * frequency and a gain in decibels, and only bands with non-zero gain get filters. Any gain change
 * rebuilds the whole filter set and, when a partner equalizer is linked, pushes the same change to
 * it; bypass is mirrored the same way. ProcessSample runs a sample of channel 0 or 1 through each
 * active band in turn. The nested Biquad class supplies the second-order filters and keeps each
 * filter's history.
 */
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;

internal class Equalizer : bd
{
    /// <summary>
    /// One entry per active band, each holding a Biquad for channel 0 and one for channel 1;
    /// RebuildFilters replaces the whole array.
    /// </summary>
    private Biquad[][] filters;
    /// <summary>
    /// Index-aligned with frequencies; a zero entry means that band gets no filter.
    /// </summary>
    private float[] gains;
    private float[] frequencies;
    private bool bypassed;
    private int sampleRate;
    /// <summary>
    /// Receives every gain and bypass change made here; set by LinkPartner.
    /// </summary>
    private Equalizer partner;

    [MethodImpl(MethodImplOptions.NoInlining)]
    public Equalizer()
    {
        this.filters = new Biquad[0][];
        this.gains = new float[] { 0f, 0f, 0f, 0f, 0f, 0f, 0f, 0f, 0f, 0f };
        this.frequencies = new float[] { 31f, 62f, 125f, 250f, 500f, 1000f, 2000f, 4000f, 8000f, 16000f };
        this.bypassed = false;
        // With all gains zero this first build yields an empty array; the rate from oh.a set next
        // is the one every later rebuild uses.
        this.sampleRate = 48000;
        this.RebuildFilters();
        this.sampleRate = oh.a.SampleRate;
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public override void LinkPartner(bd other)
    {
        // Throws InvalidCastException if other is not an Equalizer.
        this.partner = (Equalizer)other;
    }

    public float this[int index]
    {
        [MethodImpl(MethodImplOptions.NoInlining)]
        get
        {
            return this.gains[index];
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        set
        {
            // Skips needless rebuilds and, when two equalizers are partners of each other, ends
            // the mutual update: the partner sets the value, calls back here, finds it equal and
            // returns.
            if (this.gains[index] == value)
            {
                return;
            }
            this.gains[index] = value;
            // The rebuild creates new Biquads, so the history of every band, not only the changed
            // one, restarts at zero.
            this.RebuildFilters();
            if (this.partner != null)
            {
                this.partner[index] = value;
            }
        }
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public void SetGains(float[] values)
    {
        bool changed = false;
        // Walks values.Length entries, so a shorter array leaves the remaining bands untouched,
        // and an array longer than ten throws IndexOutOfRangeException after the first ten are
        // written.
        for (int i = 0; i < values.Length; i++)
        {
            if (this.gains[i] != values[i])
            {
                this.gains[i] = values[i];
                changed = true;
            }
        }
        // Rebuilds and forwards only on a real change, which also ends the partner round trip the
        // same way the indexer does.
        if (changed)
        {
            this.RebuildFilters();
            if (this.partner != null)
            {
                this.partner.SetGains(values);
            }
        }
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    private void RebuildFilters()
    {
        List<Biquad[]> bands = new List<Biquad[]>();
        for (int i = 0; i < this.gains.Length; i++)
        {
            // Example: gains {0, 0, 3, 0, 0, 0, 0, 0, 0, 0} produce a one-element array, a +3 dB
            // peaking pair at 125 Hz.
            if (this.gains[i] != 0f)
            {
                Biquad[] band = this.CreateBandFilters(this.frequencies[i], this.gains[i]);
                bands.Add(band);
            }
        }
        // The field is swapped in one assignment, and ProcessSample copies it to a local first, so
        // a sample runs through either the old set or the new one, never a mix.
        this.filters = bands.ToArray();
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    private Biquad[] CreateBandFilters(float frequency, float gain)
    {
        Biquad[] band = new Biquad[2];
        for (int channel = 0; channel < band.Length; channel++)
        {
            // Every band uses Q 0.6; each channel gets its own instance because a Biquad keeps
            // per-stream history.
            band[channel] = Biquad.CreatePeaking(this.sampleRate, frequency, 0.6f, gain);
        }
        return band;
    }

    public override bool c
    {
        [MethodImpl(MethodImplOptions.NoInlining)]
        get
        {
            // Returns the bypass flag; ProcessSample itself does not read it.
            return this.bypassed;
        }
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public void SetBypassed(bool value)
    {
        this.bypassed = value;
        if (this.partner != null)
        {
            // Writes the partner's field directly instead of calling its SetBypassed, so there is
            // no call back into this instance.
            this.partner.bypassed = value;
        }
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public override void ProcessSample(int channel, ref float sample)
    {
        // Samples for channel 2 or higher pass through unchanged; a negative channel throws inside
        // the loop whenever any band is active.
        if (channel < 2)
        {
            Biquad[][] bands = this.filters;
            for (int i = 0; i < bands.Length; i++)
            {
                Biquad[] band = bands[i];
                // Bands run in series in array order, lowest frequency first, each output feeding
                // the next band.
                sample = band[channel].Process(sample);
            }
        }
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    public override void CopyStateTo(bd other)
    {
        Equalizer target = (Equalizer)other;
        // SetBypassed and SetGains on the target also update the target's partner, so copying into
        // one of a linked pair updates both.
        target.SetBypassed(this.bypassed);
        target.SetGains(this.gains);
    }

    /// <summary>
    /// Second-order IIR section; the coefficients are stored already divided by a0, and Process
    /// keeps the last two inputs and outputs.
    /// </summary>
    private class Biquad
    {
        private double coefB0;
        private double coefB1;
        private double coefB2;
        private double coefA1;
        private double coefA2;
        private float x1;
        private float x2;
        private float y1;
        private float y2;

        /// <summary>
        /// Leaves every coefficient at zero until one of the Set*Coefficients methods runs.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private Biquad()
        {
            this.x1 = 0f;
            this.y1 = 0f;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private Biquad(double a0, double a1, double a2, double b0, double b1, double b2)
        {
            this.SetCoefficients(a0, a1, a2, b0, b1, b2);
            this.x1 = 0f;
            this.y1 = 0f;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Biquad CreateNotch(float sampleRate, float frequency, float q)
        {
            double w0 = 2 * Math.PI * frequency / sampleRate;
            double cos = Math.Cos(w0);
            double alpha = Math.Sin(w0) / (2f * q);
            double b0 = 1.0 - alpha;
            double b1 = -2.0 * cos;
            double b2 = 1.0 + alpha;
            double a0 = 1.0 + alpha;
            double a1 = -2.0 * cos;
            return new Biquad(a0, a1, 1.0 - alpha, b0, b1, b2);
        }

        /// <summary>
        /// b0 and b2 are plus and minus alpha and b1 is zero, giving a centre-frequency gain of 1.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Biquad CreateBandPass(float sampleRate, float frequency, float q)
        {
            double w0 = 2 * Math.PI * frequency / sampleRate;
            double cos = Math.Cos(w0);
            double alpha = Math.Sin(w0) / (2f * q);
            double b0 = alpha;
            double b2 = -alpha;
            double a0 = 1.0 + alpha;
            double a1 = -2.0 * cos;
            return new Biquad(a0, a1, 1.0 - alpha, b0, 0.0, b2);
        }

        /// <summary>
        /// b0 is sin/2, which equals Q times alpha, so the centre gain is Q instead of the 1 that
        /// CreateBandPass gives.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Biquad CreateBandPassSkirt(float sampleRate, float frequency, float q)
        {
            double w0 = 2 * Math.PI * frequency / sampleRate;
            double cos = Math.Cos(w0);
            double sin = Math.Sin(w0);
            double alpha = sin / (2f * q);
            double b0 = sin / 2.0;
            double b2 = -sin / 2.0;
            double a0 = 1.0 + alpha;
            double a1 = -2.0 * cos;
            return new Biquad(a0, a1, 1.0 - alpha, b0, 0.0, b2);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Biquad CreateLowPass(float sampleRate, float frequency, float q)
        {
            Biquad filter = new Biquad();
            filter.SetLowPassCoefficients(sampleRate, frequency, q);
            return filter;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Biquad CreateLowShelf(float sampleRate, float frequency, float slope, float gain)
        {
            double w0 = 2 * Math.PI * frequency / sampleRate;
            double cos = Math.Cos(w0);
            double sin = Math.Sin(w0);
            // A = 10^(gain/40), the square root of the linear amplitude gain; gain 6 gives A ≈
            // 1.413.
            double A = Math.Pow(10.0, gain / 40f);
            // With slope 1 the factor under the square root is exactly 2.
            double alpha = sin / 2.0 * Math.Sqrt((A + 1.0 / A) * (1f / slope - 1f) + 2.0);
            double twoSqrtAAlpha = 2.0 * Math.Sqrt(A) * alpha;
            double b0 = A * (A + 1.0 + (A - 1.0) * cos + twoSqrtAAlpha);
            double b1 = -2.0 * A * (A - 1.0 + (A + 1.0) * cos);
            double b2 = A * (A + 1.0 + (A - 1.0) * cos - twoSqrtAAlpha);
            double a0 = A + 1.0 - (A - 1.0) * cos + twoSqrtAAlpha;
            double a1 = 2.0 * (A - 1.0 - (A + 1.0) * cos);
            return new Biquad(a0, a1, A + 1.0 - (A - 1.0) * cos - twoSqrtAAlpha, b0, b1, b2);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Biquad CreateHighPass(float sampleRate, float frequency, float q)
        {
            Biquad filter = new Biquad();
            filter.SetHighPassCoefficients(sampleRate, frequency, q);
            return filter;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Biquad CreateHighShelf(float sampleRate, float frequency, float slope, float gain)
        {
            double w0 = 2 * Math.PI * frequency / sampleRate;
            double cos = Math.Cos(w0);
            double sin = Math.Sin(w0);
            double A = Math.Pow(10.0, gain / 40f);
            double alpha = sin / 2.0 * Math.Sqrt((A + 1.0 / A) * (1f / slope - 1f) + 2.0);
            double twoSqrtAAlpha = 2.0 * Math.Sqrt(A) * alpha;
            double b0 = A * (A + 1.0 - (A - 1.0) * cos + twoSqrtAAlpha);
            double b1 = 2.0 * A * (A - 1.0 - (A + 1.0) * cos);
            double b2 = A * (A + 1.0 - (A - 1.0) * cos - twoSqrtAAlpha);
            double a0 = A + 1.0 + (A - 1.0) * cos + twoSqrtAAlpha;
            double a1 = -2.0 * (A - 1.0 + (A + 1.0) * cos);
            return new Biquad(a0, a1, A + 1.0 + (A - 1.0) * cos - twoSqrtAAlpha, b0, b1, b2);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Biquad CreateAllPass(float sampleRate, float frequency, float q)
        {
            double w0 = 2 * Math.PI * frequency / sampleRate;
            double cos = Math.Cos(w0);
            double alpha = Math.Sin(w0) / (2f * q);
            double b1 = -2.0 * cos;
            double a0 = 1.0 + alpha;
            double a1 = -2.0 * cos;
            return new Biquad(a0, a1, 1.0 - alpha, 1.0, b1, 1.0);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Biquad CreatePeaking(float sampleRate, float frequency, float q, float gain)
        {
            Biquad filter = new Biquad();
            filter.SetPeakingCoefficients(sampleRate, frequency, q, gain);
            return filter;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private void SetCoefficients(double a0, double a1, double a2, double b0, double b1, double b2)
        {
            // Dividing everything by a0 lets Process treat a0 as 1, so a1 and a2 are subtracted
            // exactly as stored.
            this.coefB0 = b0 / a0;
            this.coefB1 = b1 / a0;
            this.coefB2 = b2 / a0;
            this.coefA1 = a1 / a0;
            this.coefA2 = a2 / a0;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetLowPassCoefficients(float sampleRate, float frequency, float q)
        {
            double w0 = 2 * Math.PI * frequency / sampleRate;
            double cos = Math.Cos(w0);
            double alpha = Math.Sin(w0) / (2f * q);
            double b0 = (1.0 + cos) / 2.0;
            double b1 = -(1.0 + cos);
            double b2 = (1.0 + cos) / 2.0;
            double a0 = 1.0 + alpha;
            double a1 = -2.0 * cos;
            double a2 = 1.0 - alpha;
            this.SetCoefficients(a0, a1, a2, b0, b1, b2);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetHighPassCoefficients(float sampleRate, float frequency, float q)
        {
            double w0 = 2 * Math.PI * frequency / sampleRate;
            double cos = Math.Cos(w0);
            double alpha = Math.Sin(w0) / (2f * q);
            double b0 = (1.0 - cos) / 2.0;
            double b1 = 1.0 - cos;
            double b2 = (1.0 - cos) / 2.0;
            double a0 = 1.0 + alpha;
            double a1 = -2.0 * cos;
            double a2 = 1.0 - alpha;
            this.SetCoefficients(a0, a1, a2, b0, b1, b2);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetPeakingCoefficients(float sampleRate, float frequency, float q, float gain)
        {
            double w0 = 2 * Math.PI * frequency / sampleRate;
            double cos = Math.Cos(w0);
            // Example for the 1000 Hz band at 48000 Hz: w0 ≈ 0.1309 rad, cos ≈ 0.9914, sin ≈
            // 0.1305, and with q = 0.6, alpha ≈ 0.1088.
            double alpha = Math.Sin(w0) / (2f * q);
            // The centre gain is A², so gain is in decibels: gain 6 gives A ≈ 1.413 and a centre
            // boost of about 2.0. Gain 0 gives A = 1, which makes numerator equal denominator, so
            // the filter passes the sample unchanged.
            double A = Math.Pow(10.0, gain / 40f);
            double b0 = 1.0 + alpha * A;
            double b1 = -2.0 * cos;
            double b2 = 1.0 - alpha * A;
            double a0 = 1.0 + alpha / A;
            double a1 = -2.0 * cos;
            double a2 = 1.0 - alpha / A;
            this.SetCoefficients(a0, a1, a2, b0, b1, b2);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public float Process(float input)
        {
            // Direct Form I: y = b0·x + b1·x1 + b2·x2 − a1·y1 − a2·y2, computed in double and then
            // stored as float; from zero history the first output is just coefB0 times the input.
            double output = this.coefB0 * input + this.coefB1 * this.x1 + this.coefB2 * this.x2 - this.coefA1 * this.y1 - this.coefA2 * this.y2;
            // History shifts oldest first, so x2 takes the previous x1 before x1 is overwritten,
            // and likewise for y.
            this.x2 = this.x1;
            this.x1 = input;
            this.y2 = this.y1;
            this.y1 = (float)output;
            return this.y1;
        }
    }
}
