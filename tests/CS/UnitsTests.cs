/*
 * xUnit tests of the shared UnitHandler instance: conversions within a unit class, a refused
 * cross-class conversion, and lookups by identifier, sign and class.
 */
using System;
using Talratra.Units;
using Xunit;

namespace Talratra.Tests
{
    public class UnitsTests
    {
        [Fact]
        public void ConvertsLengthsAndAnglesThroughTheirBase()
        {
            var units = UnitHandler.Instance;
            // One inch is 25.4 mm, so 2 × 25.4 = 50.8, checked to 9 decimal places.
            Assert.Equal(50.8, Unit.Convert(2, units.GetUnitByIdentifier("in"), units.GetUnitByIdentifier("mm")), 9);
            // π radians is half a turn, so 180 degrees; the target unit is found by its sign.
            Assert.Equal(180.0, Unit.Convert(Math.PI, units.GetUnitByIdentifier("rad"), units.GetUnitBySign("°")), 9);
        }

        [Fact]
        public void RefusesAConversionBetweenUnitClasses()
        {
            var units = UnitHandler.Instance;
            Assert.Throws<UnitConversionException>(() => Unit.Convert(1, units.GetUnitByIdentifier("mm"), units.GetUnitByIdentifier("deg")));
        }

        [Fact]
        public void FindsUnitsByIdentifierSignAndClass()
        {
            var units = UnitHandler.Instance;
            Assert.Equal("um", units.GetUnitBySign("µm").Identifier);
            Assert.Equal(EnumUnitClass.Degree, units.GetUnitByIdentifier("deg_min").UnitClass);
            // An unknown identifier yields null rather than an exception.
            Assert.Null(units.GetUnitByIdentifier("parsec"));
            Assert.Equal(4, units.GetUnitsByClass(EnumUnitClass.Degree).Count);
        }
    }
}
