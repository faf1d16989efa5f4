/*
 * Holds a 3x3 matrix of TD64 elements as a device variable and moves it to and from a binary
 * stream. The nine fields are stored row by row, and both constructors, the writer and the reader
 * all use that same row order. ToBinaryStream and ParseBinaryStream must stay in step, because the
 * stream carries no names, only the order of the elements. Equality compares all nine elements,
 * and the identifiers come from fixed values.
 */
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages
{
		[Variable]
		class Matrix3x3Variable : VariableType
		{
				/// <summary>
				/// Fields are named mRC for row R and column C, so m12 is row 1, column 2.
				/// </summary>
				private TD64 m11;
				private TD64 m12;
				private TD64 m13;
				private TD64 m21;
				private TD64 m22;
				private TD64 m23;
				private TD64 m31;
				private TD64 m32;
				private TD64 m33;
				/// <summary>
				/// Reported through Variable_Id; Matrix3x3SecondaryVariable uses the next value, so
				/// the two types report different identifiers.
				/// </summary>
				public const ushort VariableIdNumber = 6979;
				/// <summary>
				/// Builds the identity matrix: ones in m11, m22 and m33 and zeros everywhere else.
				/// </summary>
				public Matrix3x3Variable()
				{
						m11 = new TD64(1.0);
						m12 = new TD64(0.0);
						m13 = new TD64(0.0);
						m21 = new TD64(0.0);
						m22 = new TD64(1.0);
						m23 = new TD64(0.0);
						m31 = new TD64(0.0);
						m32 = new TD64(0.0);
						m33 = new TD64(1.0);
				}
				/// <summary>
				/// Arguments come row by row, a11 to a33, and are stored as given with no checks.
				/// </summary>
				public Matrix3x3Variable(TD64 a11, TD64 a12, TD64 a13, TD64 a21, TD64 a22, TD64 a23, TD64 a31, TD64 a32, TD64 a33)
				{
						m11 = a11;
						m12 = a12;
						m13 = a13;
						m21 = a21;
						m22 = a22;
						m23 = a23;
						m31 = a31;
						m32 = a32;
						m33 = a33;
				}
				public TD64 M11
				{
						get {
								return m11;
						}
						set {
								m11 = value;
						}
				}
				public TD64 M12
				{
						get {
								return m12;
						}
						set {
								m12 = value;
						}
				}
				public TD64 M13
				{
						get {
								return m13;
						}
						set {
								m13 = value;
						}
				}
				public TD64 M21
				{
						get {
								return m21;
						}
						set {
								m21 = value;
						}
				}
				public TD64 M22
				{
						get {
								return m22;
						}
						set {
								m22 = value;
						}
				}
				public TD64 M23
				{
						get {
								return m23;
						}
						set {
								m23 = value;
						}
				}
				public TD64 M31
				{
						get {
								return m31;
						}
						set {
								m31 = value;
						}
				}
				public TD64 M32
				{
						get {
								return m32;
						}
						set {
								m32 = value;
						}
				}
				public TD64 M33
				{
						get {
								return m33;
						}
						set {
								m33 = value;
						}
				}
				public override ushort Variable_Id
				{
						get {
								return VariableIdNumber;
						}
				}
				public override ushort Category
				{
						get {
								return 1;
						}
				}
				public override byte Func_InterfaceId
				{
						get {
								return 27;
						}
				}
				/// <summary>
				/// Returns the same value for every instance, which keeps it consistent with Equals
				/// whatever the element values are.
				/// </summary>
				public override int GetHashCode()
				{
						return 0;
				}
				/// <summary>
				/// An object of exactly this type is equal when all nine elements match, checked
				/// row by row and stopping at the first mismatch; objects of any other type,
				/// subclasses included, go to base.Equals.
				/// </summary>
				public override bool Equals(object obj)
				{
						if (obj == null) {
								return false;
						}
						if (obj.GetType() != typeof(Matrix3x3Variable)) {
								return base.Equals(obj);
						}
						Matrix3x3Variable other = (Matrix3x3Variable)obj;
						if (!m11.Equals((object)other.m11)) {
								return false;
						}
						if (!m12.Equals((object)other.m12)) {
								return false;
						}
						if (!m13.Equals((object)other.m13)) {
								return false;
						}
						if (!m21.Equals((object)other.m21)) {
								return false;
						}
						if (!m22.Equals((object)other.m22)) {
								return false;
						}
						if (!m23.Equals((object)other.m23)) {
								return false;
						}
						if (!m31.Equals((object)other.m31)) {
								return false;
						}
						if (!m32.Equals((object)other.m32)) {
								return false;
						}
						if (!m33.Equals((object)other.m33)) {
								return false;
						}
						return true;
				}
				/// <summary>
				/// Two null references are equal, and a null left side against a non-null right
				/// side is not; a non-null left side defers to Equals, which returns false for a
				/// null right side.
				/// </summary>
				public static bool operator ==(Matrix3x3Variable a, Matrix3x3Variable b)
				{
						if ((object)a == null && (object)b == null) {
								return true;
						}
						if ((object)a == null) {
								return false;
						}
						return a.Equals((object)b);
				}
				public static bool operator !=(Matrix3x3Variable a, Matrix3x3Variable b)
				{
						return !(a == b);
				}
				/// <summary>
				/// Writes m11 through m33 in row order, the order ParseBinaryStream reads them, so
				/// changing one without the other would swap matrix elements.
				/// </summary>
				public override void ToBinaryStream(BinaryWriter writer)
				{
						try {
								m11.ToBinaryStream(writer);
								m12.ToBinaryStream(writer);
								m13.ToBinaryStream(writer);
								m21.ToBinaryStream(writer);
								m22.ToBinaryStream(writer);
								m23.ToBinaryStream(writer);
								m31.ToBinaryStream(writer);
								m32.ToBinaryStream(writer);
								m33.ToBinaryStream(writer);
						} catch (System.Exception) {
								throw;
						}
				}
				/// <summary>
				/// Reads nine elements row by row into the fields; count is not used. Fields read
				/// before a failure keep their new values, and Parsed becomes Failed before the
				/// exception is rethrown.
				/// </summary>
				public override void ParseBinaryStream(BinaryReader reader, int count)
				{
						try {
								Globals.UnPack(reader, out m11);
								Globals.UnPack(reader, out m12);
								Globals.UnPack(reader, out m13);
								Globals.UnPack(reader, out m21);
								Globals.UnPack(reader, out m22);
								Globals.UnPack(reader, out m23);
								Globals.UnPack(reader, out m31);
								Globals.UnPack(reader, out m32);
								Globals.UnPack(reader, out m33);
								// Reached only after all nine reads succeed.
								base.Parsed = ParsedStatus.Complete;
						} catch (System.Exception) {
								base.Parsed = ParsedStatus.Failed;
								throw;
						}
				}
		}
}
