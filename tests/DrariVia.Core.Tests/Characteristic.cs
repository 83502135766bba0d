using DrariVia.API;
using DrariVia.API.Model;
using Xunit;

// Tests share static settings (decimal separator, pass zone), so they run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace DrariVia.Core.Tests
{
    class Characteristic : IMeasurable
    {
        public AttributeType Type { get; set; }
        public string Nominal { get; set; }
        public string LowerLimit { get; set; } = "";
        public string UpperLimit { get; set; } = "";
        public bool Basic { get; set; }
        public bool RefChar { get; set; }
    }
}
