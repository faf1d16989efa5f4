/*
 * Byte-backed enum naming signals 1 through 18, each value equal to its number; 0 has no name.
 */
namespace DeviceMessages {
	internal enum Signal : byte {
		Signal1 = 1,
		Signal2 = 2,
		Signal3 = 3,
		Signal4 = 4,
		Signal5 = 5,
		Signal6 = 6,
		Signal7 = 7,
		Signal8 = 8,
		Signal9 = 9,
		Signal10 = 10,
		Signal11 = 11,
		Signal12 = 12,
		Signal13 = 13,
		Signal14 = 14,
		Signal15 = 15,
		Signal16 = 16,
		Signal17 = 17,
		Signal18 = 18,
	}
}
