using System.Diagnostics.CodeAnalysis;

namespace DrariVia.Measurements
{
  /// <summary>
  /// Options for displaying measurement values.
  /// </summary>
  public enum MultiValueDisplay
  {
    /// <summary>
    /// Values are explicit and skip 3 and 4; keep each number fixed when editing.
    /// </summary>
    Worst = 0,
    WorstBest = 1,
    Average = 2,
    MinMax = 5,
  }
}
