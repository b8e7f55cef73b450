/*
 * Holds the U and V parameter limits of a solid face for an expandable property grid, and provides
 * static helpers that analyse revolved faces. ParametricLimits stores raw bounds and recomputes
 * the average and range whenever a raw bound changes, but its displayed Min, Max and Range stay
 * null until Refresh rounds them. GetRevolvedFaceData samples the surface on a 3x3 grid of U and V
 * posts and fits three-point arcs in each direction. The direction whose arcs are all parallel
 * becomes the latitude set, from which TryGetAxis and GetAxisSegment build the revolution axis
 * clipped to the face box.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Runtime.InteropServices;
using CallaNia.AnnexLibraries.EspritAnnex;
using CallaNia.AnnexLibraries.EspritFieldMarshals;
using EspritConstants;
using EspritGeometry;
using EspritGeometryBase;
using EspritSolids;

namespace CallaNia.EspritAddIns.SolidProperties {
  [TypeConverter(typeof(TypeConverters.ExpandableProperty))]
  public class FaceLimits
  {
    private ParametricLimits _U;
    private ParametricLimits _V;

    /// <summary>
    /// Both limits objects are created here, so U and V are non-null unless a caller assigns null
    /// through the setters.
    /// </summary>
    public FaceLimits()
    {
      this._U = new ParametricLimits();
      this._V = new ParametricLimits();
    }

    [DisplayNameResource("U")]
    public ParametricLimits U
    {
      get
      {
        return _U;
      }
      set
      {
        _U = value;
      }
    }

    [DisplayNameResource("V")]
    public ParametricLimits V
    {
      get
      {
        return _V;
      }
      set
      {
        _V = value;
      }
    }
  }

  [TypeConverter(typeof(TypeConverters.ExpandableProperty))]
  public class ParametricLimits : TypeConverters.IExpandableProperty
  {
    private double _Average;
    private double _MinRaw;
    private double _MaxRaw;
    /// <summary>
    /// Nullable display values; they stay null until Refresh runs, which keeps CollapsedValue null.
    /// </summary>
    private double? _Min;
    private double? _Max;
    private double[] _Extremities;
    private double _RangeRaw;
    private double? _Range;
    private double[] _ThirdPosts;

    public ParametricLimits()
    {
    }

    /// <summary>
    /// Gives the collapsed grid text from the rounded values, for example "0.5, 2.25", or null
    /// before the first Refresh.
    /// </summary>
    public string CollapsedValue
    {
      get
      {
        if (!Min.HasValue || !Max.HasValue)
          return null;
        return Min.Value.ToString() + ", " + Max.Value.ToString();
      }
    }

    /// <summary>
    /// Rounds the raw bounds and range to the chosen number of decimal places; with 2 places a
    /// MinRaw of 1.23456 shows as 1.23. Math.Round's default midpoint rule rounds to even. It must
    /// be called again after the raw values change, because the display fields are not updated
    /// automatically.
    /// </summary>
    public void Refresh(DisplayOptions displayOptions)
    {
      {
        var withBlock = displayOptions;
        _Min = Math.Round(_MinRaw, withBlock.NumberOfDecimalPlaces);
        _Max = Math.Round(_MaxRaw, withBlock.NumberOfDecimalPlaces);
        _Range = Math.Round(_RangeRaw, withBlock.NumberOfDecimalPlaces);
      }
    }

    /// <summary>
    /// Linear interpolation from the raw minimum: with MinRaw 10, MaxRaw 30 and percent 25, this
    /// gives 10 + 20 * 0.25 = 15. Percents outside 0 to 100 extrapolate beyond the limits.
    /// </summary>
    public double GetCoordinate(decimal percent)
    {
      return _MinRaw + _RangeRaw * Convert.ToDouble(percent / 100m);
    }

    [Browsable(false)]
    internal double Average
    {
      get
      {
        return _Average;
      }
    }

    [Browsable(false)]
    internal double MinRaw
    {
      get
      {
        return _MinRaw;
      }
      // Average and range are recomputed from both raw bounds, so the order in which MinRaw and
      // MaxRaw are set does not matter once both are set. With 2 and 8 the result is average 5 and
      // range 6. Assigning an unchanged value skips the recalculation.
      set
      {
        if (_MinRaw != value)
        {
          _MinRaw = value;
          _Average = (_MaxRaw + _MinRaw) / 2d;
          _RangeRaw = _MaxRaw - _MinRaw;
        }
      }
    }

    [Browsable(false)]
    internal double MaxRaw
    {
      get
      {
        return _MaxRaw;
      }
      set
      {
        if (_MaxRaw != value)
        {
          _MaxRaw = value;
          _Average = (_MaxRaw + _MinRaw) / 2d;
          _RangeRaw = _MaxRaw - _MinRaw;
        }
      }
    }

    [DisplayNameResource("Min")]
    public double? Min
    {
      get
      {
        return _Min;
      }
    }

    [DisplayNameResource("Max")]
    public double? Max
    {
      get
      {
        return _Max;
      }
    }

    /// <summary>
    /// Built on the first read and then cached; later changes to MinRaw or MaxRaw do not reset it,
    /// so the raw bounds must be set before the first read.
    /// </summary>
    [Browsable(false)]
    public double[] Extremities
    {
      get
      {
        if (_Extremities == null)
          _Extremities = new double[] { _MinRaw, _MaxRaw };
        return _Extremities;
      }
    }

    [DisplayNameResource("Range")]
    public double? Range
    {
      get
      {
        return _Range;
      }
    }

    /// <summary>
    /// Cached on the first read like Extremities. For raw limits 0 to 6 the third distance is 2,
    /// which gives posts {2, 3, 4}: min plus a third, the midpoint, and max minus a third.
    /// </summary>
    [Browsable(false)]
    public double[] ThirdPosts
    {
      get
      {
        if (_ThirdPosts == null)
        {
          double thirdDistance = _RangeRaw / 3d;
          _ThirdPosts = new double[] { _MinRaw + thirdDistance, _Average, _MaxRaw - thirdDistance };
        }
        return _ThirdPosts;
      }
    }


  }

  public class SolidDataUtilities
  {


    /// <summary>
    /// Returns false if any arc is null, and otherwise compares each arc's normal with the next
    /// one's. An empty or single-arc input returns true because the loop never runs.
    /// </summary>
    private static bool AreAllParallel(IEnumerable<ComArc> comArcs)
    {
      if (!comArcs.All(item => item is object))
        return false;
      var segments = comArcs.Select(item => ComGeometryUtilities.GetNormal(item));
      for (int i = 1, loopTo = segments.Count() - 1; i <= loopTo; i++)
      {
        if (!ComGeometryUtilities.AreParallel(segments.ElementAtOrDefault(i - 1), segments.ElementAtOrDefault(i)))
          return false;
      }
      return true;
    }

    /// <summary>
    /// Z is the reversed segment direction. The world Y vector is the helper vector unless it is
    /// parallel to Z, in which case world X is used instead. Two cross products then give mutually
    /// perpendicular X and Y, and the plane's origin is the segment start point.
    /// </summary>
    public static Esprit.Plane GetAxisPlane(Esprit.Document document, IComSegment axisSegment, string planeName, bool withView = false)
    {
      var zv = ComGeometryUtilities.GetComVector(axisSegment, true);
      zv.Reverse();
      var yv = ComGeometryUtilities.ComYVector;
      if (ComGeometryUtilities.AreParallel(yv, zv))
        yv = ComGeometryUtilities.ComXVector;
      var xv = ComGeometryUtilities.CrossProduct(zv, yv, true);
      var yv2 = ComGeometryUtilities.CrossProduct(xv, zv, true);
      var ret = PlaneUtilities.GetPlane(document, planeName);
      PlaneUtilities.SetOriginAndVectors(ret, axisSegment.StartPoint, yv2, xv, zv);
      return ret;
    }

    /// <summary>
    /// Null arcs are ignored; the result is null when no arcs remain. For example, radii 2 and 4
    /// average to 3.
    /// </summary>
    public static double? GetRadiusAverage(IEnumerable<ComArc> comArcs)
    {
      double? ret = default;
      var sorted = comArcs.Where((ComArc item) => item is object);
      if (sorted.Any())
      {
        ret = sorted.Select((ComArc item) => item.Radius).Average();
      }
      return ret;
    }

    /// <summary>
    /// Returns null, not an empty sequence, when no non-null arcs exist. Otherwise it returns a
    /// deferred, ascending sequence of radii.
    /// </summary>
    public static IEnumerable<double> GetRadiiSorted(IEnumerable<ComArc> comArcs)
    {
      IEnumerable<double> ret;
      var sorted = comArcs.Where((ComArc item) => item is object);
      if (sorted.Any())
      {
        ret = sorted.Select((ComArc item) => item.Radius).OrderBy((double value) => value);
      }
      else
      {
        ret = null;
      }

      return ret;
    }

    /// <summary>
    /// Convenience overload that always requests arcs in both directions and leaves the latitude
    /// arcs at the third posts.
    /// </summary>
    public static bool GetRevolvedFaceData(SolidFace solidFace, SolidFaceData solidFaceDataParent, ref ComVectorDataHoleAxis returnCenterAxis, ref ComArc[] returnLatitudeArcs, ref ComArc[] returnLongitudinalArcs)
    {
      return GetRevolvedFaceData(solidFace, solidFaceDataParent, ref returnCenterAxis, ref returnLatitudeArcs, false, true, ref returnLongitudinalArcs);
    }


    public static bool GetRevolvedFaceData(SolidFace solidFace, SolidFaceData solidFaceDataParent, ref ComVectorDataHoleAxis returnCenterAxis, ref ComArc[] returnLatitudeArcs, [Optional][DefaultParameterValue(false)] bool createArcsAtLatitudeExtremes, [Optional][DefaultParameterValue(false)] bool createArcsBothDirections, [Optional][DefaultParameterValue(null)] ref ComArc[] returnLongitudinalArcs, bool createArcsAtLongitudeExtremes = false)
    {
      bool ret = default;
      bool doLat = default;
      bool doLong = default;
      // Both arc outputs are cleared first, so a failed or inconsistent face leaves them null. The
      // center axis is not cleared and is only assigned on success.
      returnLatitudeArcs = null;
      returnLongitudinalArcs = null;
      var solidSurface = ((ISolidFace)solidFace).SolidSurface;
      FaceLimits faceLimits = solidFaceDataParent.FaceLimits;
      double[] uLimits;
      double[] extremityU = faceLimits.U.Extremities;
      uLimits = faceLimits.U.ThirdPosts;
      double[] vLimits;
      double[] extremityV = faceLimits.V.Extremities;
      vLimits = faceLimits.V.ThirdPosts;
      var arcsU = new ComArc[3];
      var arcsV = new ComArc[3];
      // points[j, k] holds the surface point at U post j and V post k. The recalculation blocks
      // below reuse this array.
      var points = new IComPoint[3, 3];
      try
      {
        // Each arcsU[j] runs across the three V posts at a fixed U post.
        for (int j = 0; j <= 2; j++)
        {
          for (int k = 0; k <= 2; k++)
            points[j, k] = ((ISolidSurface)solidSurface).PointAlong(uLimits[j], vLimits[k]);
          arcsU[j] = ComGeometryUtilities.Arc3(points[j, 0], points[j, 1], points[j, 2]);
        }

        // Parallel U arcs mean U selects the latitude. Otherwise they are kept as longitudinal
        // arcs, but only when both directions are requested.
        if (AreAllParallel(arcsU))
        {
          doLat = true;
          returnLatitudeArcs = arcsU;
        }
        else if (createArcsBothDirections)
        {
          returnLongitudinalArcs = arcsU;
        }

        // The V arcs are only fitted when needed, either because U failed the parallel test or
        // because both directions are requested.
        if (createArcsBothDirections || returnLatitudeArcs is null)
        {
          for (int k = 0; k <= 2; k++)
            arcsV[k] = ComGeometryUtilities.Arc3(points[0, k], points[1, k], points[2, k]);

          // V arcs only become the latitude set when U arcs did not. When U already won, the V
          // arcs become longitudinal if both directions are requested.
          if (returnLatitudeArcs is null && AreAllParallel(arcsV))
          {
            doLong = true;
            returnLatitudeArcs = arcsV;
          }
          else if (createArcsBothDirections)
          {
            returnLongitudinalArcs = arcsV;
          }
        }

        if (returnLatitudeArcs is object)
        {
          IComVector axisVector = null;
          // If no consistent axis is found, the arcs are still returned, but returnCenterAxis is
          // left untouched.
          if (TryGetAxis(returnLatitudeArcs, ref axisVector))
          {
            var middleArc = returnLatitudeArcs[1];
            // The axis frame is anchored at the center of the middle arc, so the axis passes
            // through the middle post.
            var axisSegment = GetAxisSegment(ComGeometryUtilities.GetComMatrix(middleArc.CenterPoint, axisVector, middleArc.U), solidFace);
            returnCenterAxis = new ComVectorDataHoleAxis(axisSegment);
          }
          if (createArcsAtLatitudeExtremes)
          {
            // Recalc the latitudinal arcs at the longitude extremes
            if (doLat)
            {
              // With three arcs, j takes the values 0 and 2, and j / 2 maps to extremity index 0
              // or 1. The first and last arcs are refitted at the raw minimum and maximum, and the
              // middle arc is kept.
              for (int j = 0, loopTo = returnLatitudeArcs.Count() - 1; j <= loopTo; j += 2)
              {
                int loopTo1 = (int)Math.Round(j / 2d);
                for (int k = 0; k <= 2; k++)
                  points[j, k] = ((ISolidSurface)solidSurface).PointAlong(extremityU[loopTo1], vLimits[k]);
                returnLatitudeArcs[j] = ComGeometryUtilities.Arc3(points[j, 0], points[j, 1], points[j, 2]);
              }
            }
            else if (doLong)
            {
              for (int k = 0, loopTo2 = returnLatitudeArcs.Count() - 1; k <= loopTo2; k += 2)
              {
                int loopTo3 = (int)Math.Round(k / 2d);
                for (int j = 0; j <= 2; j++)
                  points[j, k] = ((ISolidSurface)solidSurface).PointAlong(uLimits[j], extremityV[loopTo3]);
                returnLatitudeArcs[k] = ComGeometryUtilities.Arc3(points[0, k], points[1, k], points[2, k]);
              }
            }
          }
          // Requires longitudinal arcs to exist, which only happens when both directions were
          // requested and the other direction did not supply the latitude.
          if (createArcsAtLongitudeExtremes && returnLongitudinalArcs is object)
          {
            // Recalc the longitudinal arcs at the latitude extremes
            if (doLong)
            {
              // Under doLong the longitudinal arcs come from the U direction, so they are refitted
              // at the raw U extremes. The doLat branch below mirrors this with the V extremes.
              for (int j = 0, loopTo4 = returnLongitudinalArcs.Count() - 1; j <= loopTo4; j += 2)
              {
                int loopTo5 = (int)Math.Round(j / 2d);
                for (int k = 0; k <= 2; k++)
                  points[j, k] = ((ISolidSurface)solidSurface).PointAlong(extremityU[loopTo5], vLimits[k]);
                returnLongitudinalArcs[j] = ComGeometryUtilities.Arc3(points[j, 0], points[j, 1], points[j, 2]);
              }
            }
            else if (doLat)
            {
              for (int k = 0, loopTo6 = returnLongitudinalArcs.Count() - 1; k <= loopTo6; k += 2)
              {
                int loopTo7 = (int)Math.Round(k / 2d);
                for (int j = 0; j <= 2; j++)
                  points[j, k] = ((ISolidSurface)solidSurface).PointAlong(uLimits[j], extremityV[loopTo7]);
                returnLongitudinalArcs[k] = ComGeometryUtilities.Arc3(points[0, k], points[1, k], points[2, k]);
              }
            }
          }
          // Returns true whenever a latitude set was chosen, since that array always holds three
          // entries.
          ret = returnLatitudeArcs.Any();
        }
        else
        {
          // Reached when neither arc direction has parallel normals; this is logged at information
          // level, not as an error.
          My.MyProject.Application.Log.WriteEntry("Dimensions are not consistent with a " + GetSurfaceTypeName(solidFace) + " surface; face " + ((ISolidFace)solidFace).Identity.ToString(), System.Diagnostics.TraceEventType.Information);
        }
      }
      catch (Exception ex)
      {
        // Any failure during sampling or fitting is logged and returns false. Outputs that were
        // assigned before the failure keep their values.
        My.MyProject.Application.Log.WriteException(ex, System.Diagnostics.TraceEventType.Error, "Unable to determine " + GetSurfaceTypeName(solidFace) + " dimensions for face " + ((ISolidFace)solidFace).Identity.ToString());
      }
      return ret;
    }

    /// <summary>
    /// The face box is measured in the axis frame, and its first and second corners' Z values are
    /// treated as distances along W. For a box spanning Z -3 to 5, the segment runs from 5 down to
    /// -3 along W. A bound on the wrong side of the axis point collapses to the axis point.
    /// </summary>
    public static ComSegment GetAxisSegment(IComMatrix axisMatrix, SolidFace solidFace)
    {
      IComPoint axisPoint = axisMatrix.P;
      var boxData = SolidEntityUtilities.GetBoundingBox(solidFace.Box, axisMatrix);
      IComPoint pointAnchor;
      // Start anchor seems to be in reverse direction
      if (boxData[0].Z < 0d)
        pointAnchor = ComGeometryUtilities.GetComPoint(axisPoint, axisMatrix.W, boxData[0].Z);
      else
        pointAnchor = axisPoint;

      var axisSegment = ComGeometryUtilities.GetComSegment(boxData[1].Z > 0d ? ComGeometryUtilities.GetComPoint(axisPoint, axisMatrix.W, boxData[1].Z) : axisPoint, pointAnchor);
      // need global Z coords to sort
      var globalZs = new double[] { ComGeometryUtilities.LocalZ(axisSegment.StartPoint, BoundingBoxData.ReferenceMatrix), ComGeometryUtilities.LocalZ(axisSegment.EndPoint, BoundingBoxData.ReferenceMatrix) };
      // enforce definition (S > E)
      if (globalZs[0] < globalZs[1])
        axisSegment.Reverse();
      // return to local machine coords
      ManipulationUtilities.ManipulateByMatrix(axisSegment, BoundingBoxData.ReferenceMatrix.Inverse());
      return axisSegment;
    }

    /// <summary>
    /// Dispatches on the face's surface type. NURB and offset data objects are built without the
    /// face, and unknown or unlisted types yield null, so callers must handle a null result.
    /// </summary>
    public static TypeConverters.IExpandableProperty GetSurfaceTypeData(SolidFace solidFace, SolidFaceData solidFaceDataParent)
    {
      TypeConverters.IExpandableProperty ret;
      switch (((ISolidSurface)((ISolidFace)solidFace).SolidSurface).SurfaceType)
      {
        case SolidSurfaceType.geoSurfaceBlend:
          {
            ret = new SurfaceBlendData(solidFace, solidFaceDataParent);
            break;
          }
        case SolidSurfaceType.geoSurfaceCone:
          {
            ret = new SurfaceConeData(solidFace, solidFaceDataParent);
            break;
          }
        case SolidSurfaceType.geoSurfaceCylinder:
          {
            ret = new SurfaceCylinderData(solidFace, solidFaceDataParent);
            break;
          }
        case SolidSurfaceType.geoSurfacePlane:
          {
            ret = new SurfacePlaneData(solidFace, solidFaceDataParent);
            break;
          }
        case SolidSurfaceType.geoSurfaceSphere:
          {
            ret = new SurfaceSphereData(solidFace, solidFaceDataParent);
            break;
          }
        case SolidSurfaceType.geoSurfaceSpun:
          {
            ret = new SurfaceSpunData(solidFace, solidFaceDataParent);
            break;
          }
        case SolidSurfaceType.geoSurfaceTorus:
          {
            ret = new SurfaceTorusData(solidFace, solidFaceDataParent);
            break;
          }
        case SolidSurfaceType.geoSurfaceNurb:
          {
            ret = new SurfaceNurbData();
            break;
          }
        case SolidSurfaceType.geoSurfaceOffset:
          {
            ret = new SurfaceOffsetData();
            break;
          }
        case SolidSurfaceType.geoSurfaceSwept:
          {
            ret = new SurfaceSweptData(solidFace, solidFaceDataParent);
            break;
          }
        case SolidSurfaceType.geoSurfaceUnknown:
          {
            ret = null;
            break;
          }
        default:
          {
            ret = null;
            break;
          }
      }
      return ret;
    }

    /// <summary>
    /// Strips the enumeration prefix, so geoSurfaceCylinder becomes "Cylinder". Both revolved-face
    /// log messages use this text.
    /// </summary>
    public static string GetSurfaceTypeName(SolidFace solidFace)
    {
      return ((ISolidSurface)((ISolidFace)solidFace).SolidSurface).SurfaceType.ToString().Replace("geoSurface", null);
    }

    /// <summary>
    /// Keeps the input order and any duplicate tags; SortTags below is the same but sorted
    /// ascending.
    /// </summary>
    public static List<int> GetTags<T>(IEnumerable<T> entities) where T : class, ISolidEntity
    {
      return entities.Select(item => item.Tag).ToList();
    }

    public static List<int> SortTags<T>(IEnumerable<T> entities) where T : class, ISolidEntity
    {
      var ret = entities.Select(item => item.Tag).ToList();
      ret.Sort();
      return ret;
    }

    /// <summary>
    /// Needs at least three arcs, because only the first and last are read. It crosses the first
    /// arc's U with the last arc's V, and vice versa. An exact match uses the first result, a match
    /// within the default system tolerance uses their bisector, and a parallel pair (possibly
    /// opposite) uses the first result. Any other pair fails. A found vector is normalized before
    /// it is returned.
    /// </summary>
    private static bool TryGetAxis(IComArc[] axisArcs, ref IComVector returnAxisVector)
    {
      bool ret = default;
      var rotations = new IComVector[] { ComGeometryUtilities.CrossProduct(axisArcs[0].U, axisArcs[2].V, true), ComGeometryUtilities.CrossProduct(axisArcs[2].U, axisArcs[0].V, true) };
      if (rotations[0].IsSame(rotations[1]))
      {
        returnAxisVector = rotations[0];
      }
      else if (rotations[0].IsSameTolerance(rotations[1], SystemToleranceProvider.DefaultSystemTolerance.Value))
      {
        returnAxisVector = ComGeometryUtilities.GetBisector(rotations[0], rotations[1]);
      }
      else if (ComGeometryUtilities.AreParallel(rotations[0], rotations[1]))
      {
        returnAxisVector = rotations[0];
      }
      else
      {
        returnAxisVector = null;
      }
      if (returnAxisVector is object)
      {
        returnAxisVector.Normalize();
        ret = true;
      }
      return ret;
    }

  }

}
