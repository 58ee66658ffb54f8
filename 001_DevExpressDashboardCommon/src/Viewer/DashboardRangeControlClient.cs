/*
 * Maps raw filter values onto the 0..1 axis of a range control and back, builds the ruler marks
 * and captions, and snaps selected ranges. RangeControlClientData decides validity from readiness,
 * non-null bounds and the data type; DashboardRangeControlClient then picks one scale by value
 * type and forwards each control call to it. Continuous scales interpolate linearly between start
 * and end and place evenly spaced marks. The discrete day scale gives each day one interval,
 * groups marks by day, month, quarter or year depending on width, and uses the last validated
 * selection to read a boundary as a start or an end value.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using DevExpress.DashboardCommon.Native;
using DevExpress.DashboardCommon.ViewModel;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraEditors.ViewInfo;
namespace DevExpress.DashboardCommon.Viewer {
    /// <summary>
    /// Start and end of the data range plus the caption formatter; null bounds make it invalid, and
    /// the constructor rejects a null formatter through Guard.
    /// </summary>
    public struct RangeClientScaleData {
        readonly object startValue;
        readonly object endValue;
        readonly IRangeFilterFormatter formatter;

        public object StartValue { get { return startValue; } }
        public object EndValue { get { return endValue; } }
        public IRangeFilterFormatter Formatter { get { return formatter; } }
        public bool IsValid { get { return startValue != null && endValue != null; } }
        /// <summary>
        /// Calls GetType on both bounds, so it needs IsValid to hold; CreateScale only reaches it
        /// for valid data.
        /// </summary>
        public bool IsTimeSpanValues {
            get { return DataBindingHelper.IsTimeSpanType(startValue.GetType()) && DataBindingHelper.IsTimeSpanType(endValue.GetType()); }
        }
        public RangeClientScaleData(object startValue, object endValue, IRangeFilterFormatter formatter) {
            Guard.ArgumentNotNull(formatter, "formatter");
            this.startValue = startValue;
            this.endValue = endValue;
            this.formatter = formatter;
        }
    }
    public struct RangeControlClientData {
        readonly RangeFilterArgumentViewModel argumentViewModel;
        readonly DescriptorValueType dataType;
        readonly RangeClientScaleData scaleData;
        readonly bool isValid;
        /// <summary>
        /// Rejects String, Bool, Byte, SByte, Enum, Object and Unknown; every other type passes and
        /// must then be handled by DashboardRangeControlClient.CreateScale.
        /// </summary>
        static bool CheckDataType(DescriptorValueType dataType) {
            switch(dataType) {
                case DescriptorValueType.String:
                case DescriptorValueType.Bool:
                case DescriptorValueType.Byte:
                case DescriptorValueType.SByte:
                case DescriptorValueType.Enum:
                case DescriptorValueType.Object:
                case DescriptorValueType.Unknown:
                    return false;
                default:
                    return true;
            }
        }
        #region props
        public RangeFilterArgumentViewModel ArgumentViewModel { get { return argumentViewModel; } }
        public RangeClientScaleData ScaleData { get { return scaleData; } }
        public DescriptorValueType DataType { get { return dataType; } }
        public bool IsValid { get { return isValid; } }
        #endregion
        public RangeControlClientData(RangeFilterArgumentViewModel argumentViewModel, DescriptorValueType dataType, bool isReady, object startValue, object endValue, IRangeFilterFormatter formatter) {
            this.argumentViewModel = argumentViewModel;
            this.dataType = dataType;
            this.scaleData = new RangeClientScaleData(startValue, endValue, formatter);
            // Valid only when the data is ready, both bounds are non-null and the type passes
            // CheckDataType; an invalid result makes the client run without a scale.
            this.isValid = isReady && scaleData.IsValid && CheckDataType(dataType);
        }
    }
    /// <summary>
    /// Normalized positions run from StartNormalizedValue 0.0 at the start value to
    /// EndNormalizedValue 1.0 at the end value.
    /// </summary>
    public abstract class RangeClientScale<T> : IRangeClientScale {
        protected const double StartNormalizedValue = 0.0;
        protected const double EndNormalizedValue = 1.0;
        readonly IRangeFilterFormatter formatter;
        T startValue;
        T endValue = default(T);

        public abstract double Count { get; }
        public abstract bool IsDiscrete { get; }
        protected abstract bool IsEmpty { get; }        
        protected IRangeFilterFormatter Formatter { get { return formatter; } }
        protected T StartValue { get { return startValue; } }
        protected T EndValue { get { return endValue; } }
        public abstract object GetValue(double normalizedValue);
        public abstract string ValueToString(double normalizedValue);
        public abstract string RulerToString(int ruleIndex);
        public abstract void ValidateRange(NormalizedRangeInfo info);
        public abstract List<object> GetRuler(double rulerWidthInPixels);
        protected abstract double GetNormalizedValueInternal(object value); 
        /// <summary>
        /// Bounds are unboxed to T only when both are non-null, and the unboxing cast needs the
        /// boxed value to be exactly T; otherwise they stay default(T).
        /// </summary>
        protected RangeClientScale(RangeClientScaleData scaleData) {
            this.formatter = scaleData.Formatter; 
            if(scaleData.IsValid) {                
                this.startValue = (T)scaleData.StartValue;
                this.endValue = (T)scaleData.EndValue;
            }
        }
        #region IRangeClientScale members
        /// <summary>
        /// Exact type match; a derived or merely convertible type is refused.
        /// </summary>
        public bool IsValidType(Type type) { return type == typeof(T); }
        public double GetNormalizedValue(object value) {
            // A null value maps to the start of the axis instead of reaching the typed conversion.
            return value == null? StartNormalizedValue : GetNormalizedValueInternal(value);
        }
        public virtual double GetNormalizedMinValue(object minValue) {
            return GetNormalizedValue(minValue);
        }
        public virtual double GetNormalizedMaxValue(object maxValue) {
            return GetNormalizedValue(maxValue);
        }
        /// <summary>
        /// No-op here; the discrete scale overrides it to remember the selection's start.
        /// </summary>
        public virtual void Initialize(object min, object max) { }
        public virtual object GetMinValue(double normalizedMinValue) {
            return GetValue(normalizedMinValue);
        }
        public virtual object GetMaxValue(double normalizedMaxValue) {
            return GetValue(normalizedMaxValue);
        }        
        #endregion
    }
    /// <summary>
    /// Linear scale: any value between start and end has its own position, so ranges are left as
    /// set and ruler marks are evenly spaced.
    /// </summary>
    public abstract class ContiniousRangeClientScale<T> : RangeClientScale<T> {
        const int RulerIntervalInPixels = 100;
        int rulersCount;
        readonly List<object> rulers = new List<object>();
        /// <summary>
        /// Number of intervals from the last GetRuler call, one less than the number of marks.
        /// </summary>
        public override double Count {
            get { return rulersCount; }
        }
        public override bool IsDiscrete { get { return false; } }
        protected override bool IsEmpty { get { return rulers.Count == 0; } }
        protected ContiniousRangeClientScale(RangeClientScaleData scaleData) : base(scaleData) {}
        /// <summary>
        /// Continuous values need no snapping, so any selected range is accepted unchanged.
        /// </summary>
        public override void ValidateRange(NormalizedRangeInfo info) { }
        public override List<object> GetRuler(double rulerWidthInPixels) {
            rulers.Clear();
            // One mark per 100 pixels with at least one interval, and both ends are included.
            // Example: a width of 350 gives 3 intervals and marks at 0, 1/3, 2/3 and 1, four
            // values in all.
            rulersCount = Math.Max(1, (int)(rulerWidthInPixels / RulerIntervalInPixels));
            for(double i = 0; i <= rulersCount; i++)
                rulers.Add(GetValue(i / rulersCount));
            return rulers;
        }
        /// <summary>
        /// Reads the marks cached by the last GetRuler call, so GetRuler must run first; with no
        /// marks it returns an empty string.
        /// </summary>
        public override string RulerToString(int ruleIndex) {
            if(IsEmpty) return string.Empty;
            return Formatter.Format(rulers[ruleIndex]);
        }
        public override string ValueToString(double normalizedValue) {
            return Formatter.Format(GetValue(normalizedValue));
        }
    }
    public class TimeSpanRangeClientScale : ContiniousRangeClientScale<TimeSpan> {
        /// <summary>
        /// Span in ticks held as a double, so positions can be computed from fractional values.
        /// </summary>
        readonly double range;
        public TimeSpanRangeClientScale(RangeClientScaleData scaleData) : base(scaleData) {
            range = EndValue.Ticks - StartValue.Ticks;
        }
        public override object GetValue(double normalizedValue) {
            // Convert.ToInt64 rounds the scaled offset to the nearest tick.
            return new TimeSpan(StartValue.Ticks + Convert.ToInt64(normalizedValue * range));
        }
        protected override double GetNormalizedValueInternal(object value) {
            TimeSpan val = (TimeSpan)value;
            // Values outside the data range are clamped, so the result stays within 0..1.
            if(TimeSpan.Compare(val, StartValue) < 0) {
                val = StartValue;
            }
            if(TimeSpan.Compare(val, EndValue) > 0) {
                val = EndValue;
            }
            return (val.Ticks - StartValue.Ticks) / range;
        }
    }
    /// <summary>
    /// Items are indexed from 0, and item i occupies the interval from i/IntervalsCount to
    /// (i+1)/IntervalsCount, so each item has two positions: its start when read as a range minimum
    /// and its end when read as a range maximum. The last validated selection (normalizedMin,
    /// normalizedMax, minValue) decides which reading a value or position gets when the caller does
    /// not say.
    /// </summary>
    public abstract class DiscreteRangeClientScale<T> : RangeClientScale<T> {
        double normalizedMin;
        double normalizedMax = EndNormalizedValue;
        T minValue = default(T);
        readonly List<IntervalValue> rulers = new List<IntervalValue>();
        /// <summary>
        /// Set by derived constructors; every conversion between indexes and positions divides by
        /// it.
        /// </summary>
        protected double IntervalsCount { get; set; }
        public override double Count { get { return IntervalsCount; } }
        public override bool IsDiscrete { get { return true; } }
        protected override bool IsEmpty { get { return rulers.Count == 0; } }
        protected abstract T GetValue(int index);
        protected abstract int GetValueIndex(T value);
        protected DiscreteRangeClientScale(RangeClientScaleData scaleData) : base(scaleData) { }
        /// <summary>
        /// Stores the selection's start so later conversions can recognise it as a start edge; a
        /// null min keeps the previous state.
        /// </summary>
        public override void Initialize(object min, object max) {
            if(min != null) {
                minValue = (T)min;
                normalizedMin = GetNormalizedMinValue(minValue);
            }
        }
        double GetNormalizedValueBase(object value, bool left) {
            IntervalValue intervalValue = value as IntervalValue;
            // Ruler entries already carry their position; other values go through their item index
            // with the start/end adjustment.
            return intervalValue != null ? intervalValue.NormalizedValue : GetValueIndex((T)value, left)/IntervalsCount;
        }
        protected override double GetNormalizedValueInternal(object value) {
            // A value equal to the stored selection start is read as a start edge, any other value
            // as an end edge.
            return GetNormalizedValueBase(value, minValue.Equals(value));
        }
        public override double GetNormalizedMinValue(object minValue) {
            return GetNormalizedValueBase(minValue, true);
        }
        public override double GetNormalizedMaxValue(object maxValue) {
            return GetNormalizedValueBase(maxValue, false);
        }
        object GetValueBase(double normalizedValue, bool left) {
            return GetValue(GetValueIndex(normalizedValue), left);
        }
        public override object GetValue(double normalizedValue) {
            // A position equal to the selection start yields the item that starts there; any other
            // position yields the item that ends there.
            return GetValueBase(normalizedValue, IsLeftNormalizedValue(normalizedValue));
        }
        public override object GetMinValue(double normalizedMinValue) {
            return GetValueBase(normalizedMinValue, true);
        }
        public override object GetMaxValue(double normalizedMaxValue) {
            return GetValueBase(normalizedMaxValue, false);
        }
        public override string ValueToString(double normalizedValue) {
            return Formatter.Format(GetValue(normalizedValue, IsLeftNormalizedValue(normalizedValue)));
        }
        /// <summary>
        /// Snaps the selected range to whole item boundaries and keeps it at least one item wide.
        /// </summary>
        public override void ValidateRange(NormalizedRangeInfo info) {
            if(IsEmpty) return;
            RangeControlNormalizedRange range = info.Range;
            // Exact equality with the last snapped range means it is already aligned, so nothing
            // is recomputed.
            if(range.Minimum == normalizedMin && range.Maximum == normalizedMax) {
                return;
            }
            double start = range.Minimum * IntervalsCount;
            int startIndex = 0;
            int endIndex = 0;
            // A zero-width range moved as a whole is truncated to its boundary, otherwise it is
            // rounded; Convert.ToInt32 rounds halves to the even integer.
            if(range.Minimum == range.Maximum) {
                if(info.ChangedBound == ChangedBoundType.Both)
                    startIndex = (int)start;
                else
                    startIndex = Convert.ToInt32(start);
                endIndex = startIndex;
            } else {
                startIndex = Convert.ToInt32(start);
                endIndex = Convert.ToInt32(range.Maximum * IntervalsCount);
            }            
            // A range that snapped to zero width is widened by one item on the side being dragged.
            // Example: with 10 intervals, the range 0.31..0.34 with Min changed gives indexes 3
            // and 3, the start moves to 2, and the result is 0.2..0.3.
            if(startIndex == endIndex) {
                switch(info.ChangedBound) {
                    case ChangedBoundType.Min:
                        startIndex--;
                        break;
                    case ChangedBoundType.Max:
                        endIndex++;
                        break;
                    default:
                        // At the last boundary there is no item to the right, so the one-item
                        // range is taken to the left.
                        if(startIndex == IntervalsCount)
                            startIndex--;
                        endIndex = startIndex + 1;
                        break;
                }
            }
            // Writes the snapped bounds back into the range and keeps them as the new selection.
            range.Minimum = normalizedMin = startIndex / IntervalsCount;
            range.Maximum = normalizedMax = endIndex/ IntervalsCount;
            // minValue becomes the item that starts at the new minimum, which later marks that
            // value as a start edge.
            minValue = GetValue(normalizedMin, true);
        }
        public override string RulerToString(int ruleIndex) {
            // The last mark only closes the final interval, so it has no caption; each caption
            // belongs to an interval, and the discrete label layout centres it between a mark and
            // the next one.
            if(IsEmpty || ruleIndex == rulers.Count - 1) return string.Empty;
            return rulers[ruleIndex].Caption;
        }
        /// <summary>
        /// Keeps the entries for RulerToString and returns a separate list that holds the same
        /// objects.
        /// </summary>
        public override List<object> GetRuler(double rulerWidthInPixels) {
            rulers.Clear();
            List<object> result = new List<object>();
            foreach(IntervalValue value in CreateIntervals(rulerWidthInPixels)) {
                rulers.Add(value);
                result.Add(value);
            }
            return result;
        }
        /// <summary>
        /// Default ruler with one entry per boundary from 0 to IntervalsCount, IntervalsCount + 1
        /// entries in all. Entry i stores item i as Left, the previous item as Right, the position
        /// i/IntervalsCount and the caption of item i.
        /// </summary>
        protected virtual IList<IntervalValue> CreateIntervals(double rulerWidthInPixels) {
            IList<IntervalValue> result = new List<IntervalValue>();
            T leftValue = StartValue;
            for(int i = 0; i <= IntervalsCount; ++i) {
                T rightValue = GetValue(i, true);
                result.Add(new IntervalValue(rightValue, leftValue, (double)i/ IntervalsCount, Formatter.Format(rightValue)));
                leftValue = rightValue;
            }
            return result;
        }
        /// <summary>
        /// Converts a boundary index to an item: read as a start edge, boundary i is item i; read
        /// as an end edge, it is item i - 1. Boundary 0 always gives item 0.
        /// </summary>
        protected T GetValue(int index, bool left) {
            if(index == 0) return GetValue(0);
            if(!left)
                index--;
            return GetValue(index);
        }
        T GetValue(double normalizedValue, bool left) {
            return GetValue(GetValueIndex(normalizedValue), left);
        }
        /// <summary>
        /// The exact ends map to the first and last boundary; every other position rounds to the
        /// nearest boundary.
        /// </summary>
        int GetValueIndex(double normalizedValue) {
            if(normalizedValue == StartNormalizedValue)
                return 0;
            if(normalizedValue == EndNormalizedValue)
                return (int)IntervalsCount;
            return Convert.ToInt32(normalizedValue * IntervalsCount);
        }
        /// <summary>
        /// Inverse of GetValue(int, bool): an item's end edge is the boundary after it. Example:
        /// with 10 intervals, item 3 gives 0.3 as a start and 0.4 as an end. Indexes 0 and
        /// IntervalsCount are not adjusted.
        /// </summary>
        int GetValueIndex(T value, bool left) {
            int index = GetValueIndex(value);
            if(index == 0 || index == IntervalsCount) return index;
            if(!left)
                index++;
            return index;
        }
        /// <summary>
        /// Exact equality with the stored selection start; any other position, even a nearby one,
        /// is read as an end edge.
        /// </summary>
        bool IsLeftNormalizedValue(double normalizedValue) {
            return normalizedMin == normalizedValue;
        }        
    }
    /// <summary>
    /// Adds coarser rulers grouped by month, quarter or year, picked by the derived GetScaleMode
    /// from the available width.
    /// </summary>
    public abstract class DateTimeRangeClientScale : DiscreteRangeClientScale<DateTime> {
        /// <summary>
        /// Minimum number of pixels a day, month or quarter must get for its mode to be chosen.
        /// </summary>
        protected const double DayIntervalWidthInPixels = 25.0;
        protected const double MonthIntervalWidthInPixels = 40.0;
        protected const double QuarterIntervalWidthInPixels = 20.0;
        IList<IntervalValue> monthIntervals;
        IList<IntervalValue> quarterIntervals;
        IList<IntervalValue> yearIntervals;
        protected int MonthsCount { get; set; }
        protected int QuartersCount { get; set; }
        protected int YearsCount { get; set; }
        /// <summary>
        /// Built on first read and then cached, since it depends only on the start and end values.
        /// The first entry starts at StartValue itself and later ones on the first of each month,
        /// each positioned from the day before it, and a closing entry places EndValue at 1.0.
        /// </summary>
        IList<IntervalValue> MonthIntervals {
            get {
                if(monthIntervals == null) {
                    monthIntervals = new List<IntervalValue>();                    
                    FormatterBase formatter = new DateTimeMonthYearFormatter(Native.Helper.CurrentCulture);
                    DateTime leftValue = StartValue;
                    DateTime prevValue = StartValue;
                    while(leftValue.CompareTo(EndValue) <= 0) {
                        monthIntervals.Add(new IntervalValue(leftValue, prevValue,
                            GetNormalizedValue(prevValue), formatter.Format(leftValue)));                        
                        DateTime nextMonth = leftValue.AddMonths(1);
                        // Resets to the first of the next month. Example: Jan 15 to Mar 10 gives
                        // Jan 15, Feb 1 and Mar 1, then the closing Mar 10.
                        leftValue = new DateTime(nextMonth.Year, nextMonth.Month, 1);
                        prevValue = leftValue.AddDays(-1.0);
                    }
                    monthIntervals.Add(new IntervalValue(EndValue, EndValue,
                        EndNormalizedValue, formatter.Format(EndValue)));
                }
                return monthIntervals;
            }
        }
        /// <summary>
        /// Same layout as MonthIntervals, stepping with AddQuarter to each following quarter start.
        /// </summary>
        IList<IntervalValue> QuarterIntervals {
            get {
                if(quarterIntervals == null) {
                    quarterIntervals = new List<IntervalValue>();
                    FormatterBase formatter = new DateTimeQuarterYearFormatter(Native.Helper.CurrentCulture);
                    DateTime leftValue = StartValue;
                    DateTime prevValue = StartValue;
                    while(leftValue.CompareTo(EndValue) <= 0) {
                        quarterIntervals.Add(new IntervalValue(leftValue, prevValue,
                            GetNormalizedValue(prevValue), formatter.Format(leftValue)));
                        leftValue = AddQuarter(leftValue);
                        prevValue = leftValue.AddDays(-1);
                    }
                    quarterIntervals.Add(new IntervalValue(EndValue, EndValue,
                        EndNormalizedValue, formatter.Format(EndValue)));
                }
                return quarterIntervals;
            }
        }
        IList<IntervalValue> YearIntervals {
            get {
                if(yearIntervals == null) {
                    yearIntervals = new List<IntervalValue>();
                    // Captions are built from the year number alone; each step goes to January 1
                    // of the next year.
                    FormatterBase formatter = new DateTimeYearFormatter(Native.Helper.CurrentCulture, YearFormat.Full);
                    DateTime leftValue = StartValue;
                    DateTime prevValue = StartValue;
                    while(leftValue.CompareTo(EndValue) <= 0) {
                        yearIntervals.Add(new IntervalValue(leftValue, prevValue,
                            GetNormalizedValue(prevValue), formatter.Format(leftValue.Year)));
                        leftValue = new DateTime(leftValue.Year + 1, 1, 1);
                        prevValue = leftValue.AddDays(-1);
                    }
                    yearIntervals.Add(new IntervalValue(EndValue, EndValue,
                        EndNormalizedValue, formatter.Format(EndValue.Year)));
                }
                return yearIntervals;
            }
        }
        /// <summary>
        /// Calendar month difference that ignores days: Jan 31 to Feb 1 counts as 1, Jan 15 to Mar
        /// 10 as 2.
        /// </summary>
        protected static int GetMonthsCount(DateTime startDate, DateTime endDate) {
            return (endDate.Year * 12 + endDate.Month) - (startDate.Year * 12 + startDate.Month);
        }
        /// <summary>
        /// Rounds up: 7 months give 3 quarters, 6 months give 2.
        /// </summary>
        protected static int GetQuartersCount(int monthsCount) {
            int result = monthsCount / 3;
            if((monthsCount % 3) > 0)
                result++;
            return result;
        }
        protected DateTimeRangeClientScale(RangeClientScaleData scaleData) : base(scaleData) {
            MonthsCount = GetMonthsCount(StartValue, EndValue);
            QuartersCount = GetQuartersCount(MonthsCount);
            YearsCount = EndValue.Year - StartValue.Year;
        }
        protected abstract DateTimeScaleMode GetScaleMode(double rulerWidthInPixels);
        protected DateTime ValidateDate(DateTime value) {
            return ValidateDate(value, StartValue, EndValue);
        }
        /// <summary>
        /// Clamps the value into startValue..endValue; ExactDateRangeClientScale uses it too.
        /// </summary>
        public static DateTime ValidateDate(DateTime value, DateTime startValue, DateTime endValue) {
            if(DateTime.Compare(value, startValue) < 0)
                value = startValue;
            if(DateTime.Compare(value, endValue) > 0)
                value = endValue;
            return value;
        }
        /// <summary>
        /// DateTimeScaleMode.None falls back to the base ruler with one entry per item.
        /// </summary>
        protected override IList<IntervalValue> CreateIntervals(double rulerWidthInPixels) {
            switch(GetScaleMode(rulerWidthInPixels)) {
                case DateTimeScaleMode.Month:
                    return MonthIntervals;
                case DateTimeScaleMode.Quarter:
                    return QuarterIntervals;
                case DateTimeScaleMode.Year:
                    return YearIntervals;
                default:
                    return base.CreateIntervals(rulerWidthInPixels);
            }
        }
        /// <summary>
        /// Returns the first day of the next calendar quarter. Example: February gives (10 % 3) + 1
        /// = 2 months added to Feb 1, which is April 1; March gives 1 month, also April 1.
        /// </summary>
        DateTime AddQuarter(DateTime date) {
            int diff = ((12 - date.Month) % 3) + 1;
            return new DateTime(date.Year, date.Month, 1).AddMonths(diff);
        }
    }
    /// <summary>
    /// One item per calendar day from StartValue through EndValue.
    /// </summary>
    public class DayMonthYearRangeClientScale : DateTimeRangeClientScale {
        readonly int daysCount;
        /// <summary>
        /// Whole days only; TimeSpan.Days drops any remaining time of day.
        /// </summary>
        static int GetDaysCount(DateTime startDate, DateTime endDate) {
            TimeSpan diff = endDate - startDate;
            return diff.Days;
        }
        public DayMonthYearRangeClientScale(RangeClientScaleData scaleData) : base(scaleData) {
            daysCount = GetDaysCount(StartValue, EndValue);
            // One item more than the day difference, so the end day has its own interval: Jan 1 to
            // Jan 10 gives 10 items.
            IntervalsCount = daysCount + 1;
        }
        /// <summary>
        /// Picks the finest grouping whose unit still gets enough pixels. Example: a width of 600
        /// over 30 days gives 20 per day, below 25, while 1 month gives 600, so months are used. A
        /// zero count with a positive width divides to infinity and selects that mode.
        /// </summary>
        protected override DateTimeScaleMode GetScaleMode(double rulerWidthInPixels) {
            if(rulerWidthInPixels / daysCount >= DayIntervalWidthInPixels)
                return DateTimeScaleMode.None;
            if(rulerWidthInPixels / MonthsCount >= MonthIntervalWidthInPixels)
                return DateTimeScaleMode.Month;
            if(rulerWidthInPixels / QuartersCount >= QuarterIntervalWidthInPixels)
                return DateTimeScaleMode.Quarter;
            return DateTimeScaleMode.Year;            
        }
        /// <summary>
        /// Clamps to EndValue, so the boundary one past the last day still yields the end date.
        /// </summary>
        protected override DateTime GetValue(int index) {
            return ValidateDate(StartValue.AddDays(index));
        }
        protected override int GetValueIndex(DateTime value) {
            return GetDaysCount(StartValue, ValidateDate(value));
        }
    }
    /// <summary>
    /// Positions and values pass through double arithmetic and are converted back to decimal.
    /// </summary>
    public class DecimalRangeClientScale : ContiniousRangeClientScale<decimal> {
        readonly double range;
        public DecimalRangeClientScale(RangeClientScaleData scaleData) : base(scaleData) {
            range = Convert.ToDouble(EndValue - StartValue);
        }
        protected override double GetNormalizedValueInternal(object value) {
            decimal val = (decimal)value;
            val = Math.Max(StartValue, val);
            val = Math.Min(EndValue, val);
            return Convert.ToDouble(val - StartValue) / range;
        }
        public override object GetValue(double normalizedValue) {
            return StartValue + Convert.ToDecimal(normalizedValue*range);
        }
    }
    public class DoubleRangeClientScale : ContiniousRangeClientScale<double> {
        readonly double range;
        public DoubleRangeClientScale(RangeClientScaleData scaleData) : base(scaleData) {
            range = EndValue - StartValue;
        }
        protected override double GetNormalizedValueInternal(object value) {
            double val = (double)value;
            // Clamped into the data range before dividing.
            val = Math.Max(StartValue, val);
            val = Math.Min(EndValue, val);
            return (val - StartValue) / range;
        }
        public override object GetValue(double normalizedValue) {
            return StartValue + normalizedValue * range;
        }
    }
    /// <summary>
    /// Continuous date scale measured in ticks, used whenever dates are not grouped by day.
    /// </summary>
    public class ExactDateRangeClientScale : ContiniousRangeClientScale<DateTime> {
        readonly double range;
        public ExactDateRangeClientScale(RangeClientScaleData scaleData) : base(scaleData) {
            range = EndValue.Ticks - StartValue.Ticks;
        }
        public override object GetValue(double normalizedValue) {
            return new DateTime(StartValue.Ticks + Convert.ToInt64(normalizedValue * range));
        }
        protected override double GetNormalizedValueInternal(object value) {
            DateTime val = DateTimeRangeClientScale.ValidateDate((DateTime)value, StartValue, EndValue);
            return (val.Ticks - StartValue.Ticks) / range;
        }
    }
    public class FloatRangeClientScale : ContiniousRangeClientScale<float> {
        readonly float range;
        public FloatRangeClientScale(RangeClientScaleData scaleData) : base(scaleData) {
            range = EndValue - StartValue;
        }
        /// <summary>
        /// Clamping and division run in float, and the result is widened to double.
        /// </summary>
        protected override double GetNormalizedValueInternal(object value) {
            float val = (float)value;
            val = Math.Max(StartValue, val);
            val = Math.Min(EndValue, val);
            return (val - StartValue) / range;
        }
        public override object GetValue(double normalizedValue) {
            return StartValue + (float)(normalizedValue*range);
        }
    }
    /// <summary>
    /// Ruler entry: two values, a position on the 0..1 axis and a caption.
    /// </summary>
    public class IntervalValue {
        public object Left { get; set; }
        public object Right { get; set; }
        public double NormalizedValue { get; set; }
        public string Caption { get; set; }
        public IntervalValue(object left, object right, double normalizedValue, string caption) {
            Left = left;
            Right = right;
            NormalizedValue = normalizedValue;
            Caption = caption;
        }
    }
    /// <summary>
    /// Integer scale whose ValidateRange snaps both ends to whole steps; Delta is the number of
    /// steps between start and end.
    /// </summary>
    public abstract class IntRangeClientScaleBase<T> : ContiniousRangeClientScale<T> {
        protected double Delta { get; set; }
        protected IntRangeClientScaleBase(RangeClientScaleData scaleData) : base(scaleData) { }
        protected abstract T GetIndex(double normalizedValue);
        protected abstract object GetValue(T index);
        public override void ValidateRange(NormalizedRangeInfo info) {
            if(IsEmpty) return;
            RangeControlNormalizedRange range = info.Range;
            // Example: start 10, end 20 and Delta 10, with a minimum of 0.34, give 3.4, rounded to
            // 3, value 13 and position 0.3.
            object min = GetValue(GetIndex(range.Minimum*Delta));
            object max = GetValue(GetIndex(range.Maximum*Delta));
            range.Minimum = GetNormalizedValue(min);
            range.Maximum = GetNormalizedValue(max);
        }
    }
    /// <summary>
    /// A scale of whole numbers of type T (any integer type or Char): values are snapped to the nearest whole step.
    /// </summary>
    public class IntRangeClientScale<T> : IntRangeClientScaleBase<T> where T : struct, IConvertible {
        readonly long start;
        public IntRangeClientScale(RangeClientScaleData scaleData) : base(scaleData) {
            // Convert.ToInt64 throws OverflowException for a ULong above long.MaxValue.
            start = Convert.ToInt64(StartValue);
            Delta = Convert.ToInt64(EndValue) - start;
        }
        protected override T GetIndex(double normalizedValue) {
            // Rounds to the nearest whole step, and the step offset is carried in type T.
            return (T)Convert.ChangeType(Convert.ToInt64(normalizedValue), typeof(T));
        }
        protected override object GetValue(T index) {
            return Convert.ChangeType(start + Convert.ToInt64(index), typeof(T));
        }
        public override object GetValue(double normalizedValue) {
            return GetValue(GetIndex(normalizedValue * Delta));
        }
        protected override double GetNormalizedValueInternal(object value) {
            // Clamps to start..start+Delta, then divides by the double Delta, so the result can be
            // fractional.
            long val = Math.Min(Math.Max(Convert.ToInt64(value), start), start + (long)Delta);
            return (val - start) / Delta;
        }
    }
    /// <summary>
    /// The range control's client: takes the scale that fits the data's type and answers the control through it.
    /// Invalid data gives no scale: an empty ruler, and 0 for every value.
    /// </summary>
    public class DashboardRangeControlClient : IRangeControlClient {
        readonly IRangeClientScale scale;
        /// <summary>
        /// Invalid data leaves the scale null; the members below that check for null then answer
        /// with defaults.
        /// </summary>
        public DashboardRangeControlClient(RangeControlClientData data) {
            if(data.IsValid)
                scale = CreateScale(data);
        }
        /// <summary>
        /// TimeSpan bounds are checked first and take precedence over the declared data type.
        /// </summary>
        static IRangeClientScale CreateScale(RangeControlClientData data) {
            RangeClientScaleData scaleData = data.ScaleData;
            if(scaleData.IsTimeSpanValues)
                return new TimeSpanRangeClientScale(scaleData);
            switch(data.DataType) {
                case DescriptorValueType.DateTime:
                    // Only the DayMonthYear grouping gets the day-based discrete scale; other date
                    // groupings use the continuous ticks scale.
                    if(data.ArgumentViewModel != null && data.ArgumentViewModel.DateTimeGroupInterval == DateTimeGroupInterval.DayMonthYear)
                        return new DayMonthYearRangeClientScale(scaleData);
                    return new ExactDateRangeClientScale(scaleData);
                case DescriptorValueType.Decimal:
                    return new DecimalRangeClientScale(scaleData);
                case DescriptorValueType.Double:
                    return new DoubleRangeClientScale(scaleData);
                case DescriptorValueType.Float:
                    return new FloatRangeClientScale(scaleData);
                case DescriptorValueType.Char:
                case DescriptorValueType.Short:
                case DescriptorValueType.UShort:
                case DescriptorValueType.Integer:
                case DescriptorValueType.UInteger:
                case DescriptorValueType.Long:
                case DescriptorValueType.ULong:
                    // T comes from the runtime type of the boxed start value, because the base
                    // constructor unboxes with an exact cast.
                    Type scaleType = typeof(IntRangeClientScale<>).MakeGenericType(scaleData.StartValue.GetType());
                    return (IRangeClientScale)Activator.CreateInstance(scaleType, scaleData);
                default:
                    // Types that pass CheckDataType but are not listed here end in this exception.
                    throw new ArgumentException(Helper.GetUnknownEnumValueMessage(data.DataType));
            }
        }
        /// <summary>
        /// Read by DashboardRangeControlViewInfoCalc.CalcLabelRect to choose the centred label
        /// layout.
        /// </summary>
        public bool IsDiscreteScale { get { return scale != null && scale.IsDiscrete; } }
        public bool IsValidType(Type type) { return scale != null && scale.IsValidType(type); }
        public double GetNormalizedValue(object value) { return scale != null ? scale.GetNormalizedValue(value) : 0.0; }
        public object GetValue(double normalizedValue) { return scale != null ? scale.GetValue(normalizedValue) : null; }
        public string ValueToString(double normalizedValue) { return scale != null ? scale.ValueToString(normalizedValue) : string.Empty; }
        public List<object> GetRuler(double rulerWidthInPixels) { return scale != null ? scale.GetRuler(rulerWidthInPixels) : new List<object>(); }
        public string RulerToString(int ruleIndex) { return scale.RulerToString(ruleIndex); }
        public void ValidateRange(NormalizedRangeInfo info) {
            if(scale != null)
                scale.ValidateRange(info);
        }
    }
}
