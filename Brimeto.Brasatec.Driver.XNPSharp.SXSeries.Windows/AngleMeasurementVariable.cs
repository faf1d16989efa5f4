/*
 * Holds one angle measurement as a variable record with four typed values: AngleAtIndex, Coarse,
 * Fine and AngleAtZero. Its fixed identifiers come from the Variable_Id, Category and
 * Func_InterfaceId overrides. Equality is by value over all four fields, and the == and !=
 * operators route through Equals.
 */
using System;
using Brimeto.Types.Devices;
using System.ComponentModel;
using Brimeto.Types;

namespace DeviceMessages {
  #region Variable 
  [VariableAttribute]
  internal class AngleMeasurementVariable : VariableType {
    #region Construction

    /// <summary>
    /// Must stay equal to the literal returned by Variable_Id below, or code that looks the
    /// variable up by this constant will disagree with the instance.
    /// </summary>
    public const ushort DefaultVariableId = 0x1101;

    /// <summary>
    /// Gives every field a zero-valued instance, so the getters and Equals read a value on a
    /// freshly created object.
    /// </summary>
    public AngleMeasurementVariable() : base() {
      fAngleAtIndex = new TD64(0);
      fCoarse = new TS16(0);
      fFine = new TS32(0);
			fAngleAtZero = new TD64(0);
    }

    /// <summary>
    /// Stores the four arguments as given, with no checks. The order of the assignments has no
    /// effect.
    /// </summary>
    public AngleMeasurementVariable(Brimeto.Types.TD64 angleAtIndex, Brimeto.Types.TS16 coarse, Brimeto.Types.TS32 fine, Brimeto.Types.TD64 angleAtZero) {
			fAngleAtZero = angleAtZero;
			fAngleAtIndex = angleAtIndex;
      fCoarse = coarse;
      fFine = fine;
    }

    #endregion

    #region Public

    public Brimeto.Types.TD64 AngleAtIndex {
      get {
        return fAngleAtIndex;
      }
      set {
        fAngleAtIndex = value;
      }
    }

    public Brimeto.Types.TS16 Coarse {
      get {
        return fCoarse;
      }
      set {
        fCoarse = value;
      }
    }

    public Brimeto.Types.TS32 Fine {
      get {
        return fFine;
      }
      set {
        fFine = value;
      }
    }

    public Brimeto.Types.TD64 AngleAtZero {
      get {
        return fAngleAtZero;
      }
      set {
        fAngleAtZero = value;
      }
    }

    #endregion

    #region Variable 
    /// <summary>
    /// Returns the same value as DefaultVariableId.
    /// </summary>
    public override ushort Variable_Id {
      get {
        return 0x1101;
      }
    }
    public override ushort Category {
      get {
        return 1;
      }
    }
    public override byte Func_InterfaceId {
      get {
        return 17;
      }
    }
    #endregion

    #region Overloads

    #region HashCode & Equality

    /// <summary>
    /// Every instance returns 0, so equal objects always share a hash code. Hash-based collections
    /// then fall back to Equals for every comparison.
    /// </summary>
    public override int GetHashCode() {
      return (0);
    }

    /// <summary>
    /// A null argument gives false. An argument whose exact type differs, including a subclass, is
    /// handed to base.Equals. Otherwise the four fields are compared in order and the first
    /// mismatch returns false.
    /// </summary>
    public override bool Equals(object obj) {
      if (obj == null) {
        return (false);
      } else if (obj.GetType() != typeof(AngleMeasurementVariable)) {
        return base.Equals(obj);
      } else {
        AngleMeasurementVariable v = (AngleMeasurementVariable)obj;
        if (!fAngleAtIndex.Equals(v.fAngleAtIndex)) {
					return false;
				}
				if (!fCoarse.Equals(v.fCoarse)) {
					return false;
				}
				if (!fFine.Equals(v.fFine)) {
					return false;
				}
				if (! fAngleAtZero.Equals(v.fAngleAtZero)) {
					return false;
				}
				return (true);
      }
    }

    #endregion

    #region Operator overloads

    public static bool operator !=(AngleMeasurementVariable a, AngleMeasurementVariable b) {
      return !(a == b);
    }

    /// <summary>
    /// The casts to object stop the null checks from calling this operator again. Two nulls are
    /// equal, and exactly one null gives false.
    /// </summary>
    public static bool operator ==(AngleMeasurementVariable a, AngleMeasurementVariable b) {
      if (((object)a != null) && ((object)b != null)) {
        return a.Equals(b);
      } else {
        if (((object)a == null) && ((object)b == null)) {
          return true;
        }
      }
      return false;
    }

    #endregion

    #endregion

    #region Private

    TD64 fAngleAtIndex;
    TS16 fCoarse;
    TS32 fFine;
		TD64 fAngleAtZero;

    #endregion
  }
  #endregion

}
