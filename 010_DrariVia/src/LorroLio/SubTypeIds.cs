/*
 * Declares SubTypeIds, an enum whose 59 members carry explicit integer values numbered 1 through
 * 59 without gaps.
 */
namespace DrariVia.LorroLio
{
  /// <summary>
  /// No member has the value 0, so default(SubTypeIds) or an unassigned field holds 0, which
  /// Enum.IsDefined reports as undefined.
  /// </summary>
  public enum SubTypeIds
  {
      /// <summary>
      /// Each value is written out, so reordering members keeps every number unchanged; a new
      /// member needs its own unused value, such as 60.
      /// </summary>
      Angular = 1,
      Linear = 2,
      Diametric = 3,
      Radial = 4,
      Weld = 5,
      SurfaceRoughness = 6,
      Angularity = 7,
      CircularRunout = 8,
      Circularity = 9,
      Concentricity = 10,
      Cylindricity = 11,
      Flatness = 12,
      Parallelism = 13,
      Perpendicularity = 14,
      Position = 15,
      ProfileOfALine = 16,
      ProfileOfASurface = 17,
      Straightness = 18,
      Symmetry = 19,
      TotalRunout = 20,
      BendRadius = 21,
      EdgeRadius = 22,
      ChamferSize = 23,
      ChamferAngle = 24,
      CounterboreDepth = 25,
      CounterboreDiameter = 26,
      CountersinkAngle = 27,
      CountersinkDepth = 28,
      CountersinkDiameter = 29,
      Depth = 30,
      Thickness = 31,
      DirectionOfLay = 32,
      ElectricalCapacitance = 33,
      ElectricalCurrent = 34,
      ElectricalResistance = 35,
      Frequency = 36,
      MaterialRemovalAllowance = 37,
      ProductionMethod = 38,
      SampleLength = 39,
      Sound = 40,
      SurfaceRoughnessRz = 41,
      TemperConductivity = 42,
      TemperVerification = 43,
      Temperature = 44,
      Time = 45,
      Torque = 46,
      Voltage = 47,
      WeldAC = 48,
      WeldBC = 49,
      WeldDoB = 50,
      WeldJT = 51,
      WeldLength = 52,
      WeldLocation = 53,
      WeldPitch = 54,
      WeldProcess = 55,
      WeldRO = 56,
      WeldSize = 57,
      WeldType = 58,
      /// <summary>
      /// Note holds the highest value, 59, which ends the contiguous range.
      /// </summary>
      Note = 59
    };
}
