/*
 * Describes a nominal dimension value with its dimension type, unit, display precision and
 * deviation. The constructor picks the unit from the dimension type. Reset restores value,
 * precision and deviation to their starting values but keeps the unit and the type. Clone creates
 * a fresh instance and fills it through CopyTo, and Equals compares all five parts.
 */
using Talratra.Units;
using System;

namespace Talratra.Testplan.Common.TestStep
{
    public class NominalValue
    {
        public double? Value { get; set; } = 0;

        public EnumDimensionType ValueType { get; set; }

        public Unit Unit { get; set; }

        public int Precision { get; set; } = 3;

        public Deviation Deviation { get; set; } = new Deviation();

        public NominalValue(EnumDimensionType type)
        {
            ValueType = type;
            // Angle gets the default degree unit and Other gets no unit. Every other dimension
            // type falls back to the default length unit.
            switch (ValueType)
            {
                case EnumDimensionType.Angle:
                    Unit = UnitHandler.Instance.GetDefaultUnitByClass(EnumUnitClass.Degree);
                    break;
                case EnumDimensionType.Other:
                    Unit = null;
                    break;
                default:
                    Unit = UnitHandler.Instance.GetDefaultUnitByClass(EnumUnitClass.Length);
                    break;
            }
        }

        public void Reset()
        {
            // Unit and ValueType are left as they are, so a reset value keeps the unit chosen
            // earlier.
            Value     = 0;
            Precision = 3;
            Deviation = new Deviation();
        }

        public NominalValue Clone()
        {
            // Constructing with ValueType first sets a default unit, and CopyTo then overwrites it
            // with this instance's unit.
            NominalValue clone = new NominalValue(ValueType);
            CopyTo(clone);
            return clone;
        }

        public void CopyTo(NominalValue target)
        {
            target.Value     = Value;
            target.Precision = Precision;
            target.Unit      = Unit;
            target.ValueType = ValueType;
            // The target keeps its own Deviation instance. Deviation.CopyTo is called on it
            // instead of assigning this instance's reference.
            Deviation.CopyTo(target.Deviation);
        }

        public override bool Equals(object obj)
        {
            var nominalValue = obj as NominalValue;
            // Value is a nullable double, so Value.Equals treats two nulls as equal and a null and
            // a number as different.
            return nominalValue != null &&
                    Value.Equals(nominalValue.Value)             && 
                    Precision       == nominalValue.Precision    &&
                    Unit            == nominalValue.Unit         &&
                    ValueType       == nominalValue.ValueType    &&
                    Deviation.Equals(nominalValue.Deviation);
        }
    }
}
