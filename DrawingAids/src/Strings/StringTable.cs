/*
 * Returns 152 fixed strings stored together as one byte array. Each string is read from the array
 * by its byte offset and length, and the result is cached after the first read. The static
 * constructor builds the cache and the byte array, then rewrites every byte in place so that the
 * array holds UTF-8 text before any accessor can run. Each StringEntryN accessor checks cache slot
 * N and, on a miss, calls Decode with its own hard-coded offset and length. The slices sit back to
 * back: each entry starts where the one before it ends. Nothing is locked, so two threads that
 * miss the same slot may both decode it and both store equal content, and the last store wins.
 */
using System.Runtime.InteropServices;
using System.Text;

namespace Strings
{
    /// <summary>
    /// The layout attribute governs how instance fields are arranged. This class declares only
    /// static members, so the accessors below do not depend on it.
    /// </summary>
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    internal class StringTable
    {
        /// <summary>
        /// After the static constructor finishes, this holds the UTF-8 bytes of all entries, placed
        /// one after another. Because the field is writable, changing it after startup would alter
        /// every entry that is not yet cached. Entries that are already cached would stay as they
        /// were. The last accessor reads up to offset 1460, so the array must be at least that
        /// long.
        /// </summary>
        internal static byte[] EncodedData;
        /// <summary>
        /// Has one slot per accessor: slot N belongs to StringEntryN. A null slot means that entry
        /// has not been decoded yet. The size set in the static constructor must stay equal to the
        /// number of accessors. Adding an entry means growing this array as well as adding a
        /// method.
        /// </summary>
        internal static string[] StringCache;

        /// <summary>
        /// Decodes length bytes starting at byte offset, stores the string in slot index and
        /// returns it. Offset and length count bytes, not characters, so a slice with multi-byte
        /// characters gives a string shorter than length. Encoding.UTF8 replaces invalid sequences
        /// with replacement characters instead of throwing. That includes a slice boundary that
        /// splits a character. A range that runs past the end of EncodedData makes GetString throw
        /// ArgumentOutOfRangeException, and nothing is cached.
        /// </summary>
        private static string Decode(int index, int offset, int length)
        {
            var value = Encoding.UTF8.GetString(EncodedData, offset, length);
            // The caching happens here and not in the accessors. The null-coalescing check in each
            // accessor skips decoding only after this store has run once for its slot.
            StringCache[index] = value;
            return value;
        }

        /// <summary>
        /// On the first call the slot is null, so bytes 0 through 10 are decoded and cached. Every
        /// later call returns that same cached string instance without touching EncodedData.
        /// </summary>
        public static string StringEntry0() => StringCache[0] ?? Decode(0, 0, 11);

        /// <summary>
        /// Each offset equals the previous offset plus the previous length. Entry 0 covers 0 plus
        /// 11, so this entry starts at 11. Entry 2 then starts at 11 plus 8, which is 19. Changing
        /// one length means shifting every later offset by the same amount.
        /// </summary>
        public static string StringEntry1() => StringCache[1] ?? Decode(1, 11, 8);

        public static string StringEntry2() => StringCache[2] ?? Decode(2, 19, 4);

        public static string StringEntry3() => StringCache[3] ?? Decode(3, 23, 12);

        public static string StringEntry4() => StringCache[4] ?? Decode(4, 35, 12);

        public static string StringEntry5() => StringCache[5] ?? Decode(5, 47, 6);

        public static string StringEntry6() => StringCache[6] ?? Decode(6, 53, 10);

        public static string StringEntry7() => StringCache[7] ?? Decode(7, 63, 6);

        public static string StringEntry8() => StringCache[8] ?? Decode(8, 69, 5);

        public static string StringEntry9() => StringCache[9] ?? Decode(9, 74, 9);

        public static string StringEntry10() => StringCache[10] ?? Decode(10, 83, 6);

        public static string StringEntry11() => StringCache[11] ?? Decode(11, 89, 5);

        public static string StringEntry12() => StringCache[12] ?? Decode(12, 94, 9);

        public static string StringEntry13() => StringCache[13] ?? Decode(13, 103, 6);

        public static string StringEntry14() => StringCache[14] ?? Decode(14, 109, 12);

        public static string StringEntry15() => StringCache[15] ?? Decode(15, 121, 6);

        public static string StringEntry16() => StringCache[16] ?? Decode(16, 127, 7);

        public static string StringEntry17() => StringCache[17] ?? Decode(17, 134, 9);

        public static string StringEntry18() => StringCache[18] ?? Decode(18, 143, 14);

        public static string StringEntry19() => StringCache[19] ?? Decode(19, 157, 9);

        /// <summary>
        /// This 23-byte slice ends at 189, which is exactly where entry 21 begins.
        /// </summary>
        public static string StringEntry20() => StringCache[20] ?? Decode(20, 166, 23);

        public static string StringEntry21() => StringCache[21] ?? Decode(21, 189, 9);

        public static string StringEntry22() => StringCache[22] ?? Decode(22, 198, 5);

        public static string StringEntry23() => StringCache[23] ?? Decode(23, 203, 12);

        public static string StringEntry24() => StringCache[24] ?? Decode(24, 215, 15);

        public static string StringEntry25() => StringCache[25] ?? Decode(25, 230, 12);

        public static string StringEntry26() => StringCache[26] ?? Decode(26, 242, 15);

        public static string StringEntry27() => StringCache[27] ?? Decode(27, 257, 9);

        public static string StringEntry28() => StringCache[28] ?? Decode(28, 266, 9);

        public static string StringEntry29() => StringCache[29] ?? Decode(29, 275, 6);

        /// <summary>
        /// Two-byte slices like this one decode to one or two characters, depending on whether the
        /// bytes form one multi-byte UTF-8 sequence or two single-byte ones.
        /// </summary>
        public static string StringEntry30() => StringCache[30] ?? Decode(30, 281, 2);

        public static string StringEntry31() => StringCache[31] ?? Decode(31, 283, 8);

        public static string StringEntry32() => StringCache[32] ?? Decode(32, 291, 2);

        public static string StringEntry33() => StringCache[33] ?? Decode(33, 293, 6);

        public static string StringEntry34() => StringCache[34] ?? Decode(34, 299, 2);

        public static string StringEntry35() => StringCache[35] ?? Decode(35, 301, 8);

        public static string StringEntry36() => StringCache[36] ?? Decode(36, 309, 7);

        public static string StringEntry37() => StringCache[37] ?? Decode(37, 316, 2);

        public static string StringEntry38() => StringCache[38] ?? Decode(38, 318, 8);

        public static string StringEntry39() => StringCache[39] ?? Decode(39, 326, 9);

        public static string StringEntry40() => StringCache[40] ?? Decode(40, 335, 4);

        public static string StringEntry41() => StringCache[41] ?? Decode(41, 339, 6);

        public static string StringEntry42() => StringCache[42] ?? Decode(42, 345, 8);

        public static string StringEntry43() => StringCache[43] ?? Decode(43, 353, 6);

        public static string StringEntry44() => StringCache[44] ?? Decode(44, 359, 6);

        public static string StringEntry45() => StringCache[45] ?? Decode(45, 365, 8);

        public static string StringEntry46() => StringCache[46] ?? Decode(46, 373, 6);

        public static string StringEntry47() => StringCache[47] ?? Decode(47, 379, 8);

        public static string StringEntry48() => StringCache[48] ?? Decode(48, 387, 8);

        /// <summary>
        /// Chain check: entry 48 covers 387 plus 8, so this entry begins at 395 and ends before
        /// 409. That is the start of entry 50.
        /// </summary>
        public static string StringEntry49() => StringCache[49] ?? Decode(49, 395, 14);

        public static string StringEntry50() => StringCache[50] ?? Decode(50, 409, 9);

        public static string StringEntry51() => StringCache[51] ?? Decode(51, 418, 19);

        public static string StringEntry52() => StringCache[52] ?? Decode(52, 437, 9);

        public static string StringEntry53() => StringCache[53] ?? Decode(53, 446, 20);

        public static string StringEntry54() => StringCache[54] ?? Decode(54, 466, 8);

        public static string StringEntry55() => StringCache[55] ?? Decode(55, 474, 9);

        public static string StringEntry56() => StringCache[56] ?? Decode(56, 483, 23);

        public static string StringEntry57() => StringCache[57] ?? Decode(57, 506, 12);

        public static string StringEntry58() => StringCache[58] ?? Decode(58, 518, 24);

        public static string StringEntry59() => StringCache[59] ?? Decode(59, 542, 12);

        public static string StringEntry60() => StringCache[60] ?? Decode(60, 554, 8);

        public static string StringEntry61() => StringCache[61] ?? Decode(61, 562, 9);

        public static string StringEntry62() => StringCache[62] ?? Decode(62, 571, 20);

        public static string StringEntry63() => StringCache[63] ?? Decode(63, 591, 7);

        public static string StringEntry64() => StringCache[64] ?? Decode(64, 598, 6);

        public static string StringEntry65() => StringCache[65] ?? Decode(65, 604, 7);

        public static string StringEntry66() => StringCache[66] ?? Decode(66, 611, 3);

        public static string StringEntry67() => StringCache[67] ?? Decode(67, 614, 8);

        public static string StringEntry68() => StringCache[68] ?? Decode(68, 622, 7);

        public static string StringEntry69() => StringCache[69] ?? Decode(69, 629, 18);

        public static string StringEntry70() => StringCache[70] ?? Decode(70, 647, 2);

        public static string StringEntry71() => StringCache[71] ?? Decode(71, 649, 2);

        public static string StringEntry72() => StringCache[72] ?? Decode(72, 651, 2);

        public static string StringEntry73() => StringCache[73] ?? Decode(73, 653, 4);

        public static string StringEntry74() => StringCache[74] ?? Decode(74, 657, 2);

        public static string StringEntry75() => StringCache[75] ?? Decode(75, 659, 2);

        /// <summary>
        /// A one-byte slice gives a one-character string when the byte is a valid single-byte UTF-8
        /// sequence. Otherwise it gives the replacement character.
        /// </summary>
        public static string StringEntry76() => StringCache[76] ?? Decode(76, 661, 1);

        public static string StringEntry77() => StringCache[77] ?? Decode(77, 662, 9);

        public static string StringEntry78() => StringCache[78] ?? Decode(78, 671, 7);

        public static string StringEntry79() => StringCache[79] ?? Decode(79, 678, 17);

        public static string StringEntry80() => StringCache[80] ?? Decode(80, 695, 9);

        /// <summary>
        /// Chain check: 695 plus 9 is 704, and 704 plus 22 is 726, where entry 82 begins.
        /// </summary>
        public static string StringEntry81() => StringCache[81] ?? Decode(81, 704, 22);

        public static string StringEntry82() => StringCache[82] ?? Decode(82, 726, 8);

        public static string StringEntry83() => StringCache[83] ?? Decode(83, 734, 11);

        public static string StringEntry84() => StringCache[84] ?? Decode(84, 745, 9);

        public static string StringEntry85() => StringCache[85] ?? Decode(85, 754, 17);

        public static string StringEntry86() => StringCache[86] ?? Decode(86, 771, 7);

        public static string StringEntry87() => StringCache[87] ?? Decode(87, 778, 9);

        public static string StringEntry88() => StringCache[88] ?? Decode(88, 787, 7);

        public static string StringEntry89() => StringCache[89] ?? Decode(89, 794, 10);

        public static string StringEntry90() => StringCache[90] ?? Decode(90, 804, 17);

        public static string StringEntry91() => StringCache[91] ?? Decode(91, 821, 11);

        public static string StringEntry92() => StringCache[92] ?? Decode(92, 832, 10);

        public static string StringEntry93() => StringCache[93] ?? Decode(93, 842, 4);

        public static string StringEntry94() => StringCache[94] ?? Decode(94, 846, 17);

        public static string StringEntry95() => StringCache[95] ?? Decode(95, 863, 11);

        public static string StringEntry96() => StringCache[96] ?? Decode(96, 874, 10);

        public static string StringEntry97() => StringCache[97] ?? Decode(97, 884, 7);

        public static string StringEntry98() => StringCache[98] ?? Decode(98, 891, 17);

        public static string StringEntry99() => StringCache[99] ?? Decode(99, 908, 11);

        public static string StringEntry100() => StringCache[100] ?? Decode(100, 919, 10);

        public static string StringEntry101() => StringCache[101] ?? Decode(101, 929, 7);

        public static string StringEntry102() => StringCache[102] ?? Decode(102, 936, 17);

        public static string StringEntry103() => StringCache[103] ?? Decode(103, 953, 11);

        public static string StringEntry104() => StringCache[104] ?? Decode(104, 964, 10);

        public static string StringEntry105() => StringCache[105] ?? Decode(105, 974, 13);

        /// <summary>
        /// Chain check: entry 105 covers 974 plus 13, which is 987. This entry covers 987 plus 17,
        /// which is 1004, the start of entry 107.
        /// </summary>
        public static string StringEntry106() => StringCache[106] ?? Decode(106, 987, 17);

        public static string StringEntry107() => StringCache[107] ?? Decode(107, 1004, 11);

        public static string StringEntry108() => StringCache[108] ?? Decode(108, 1015, 10);

        public static string StringEntry109() => StringCache[109] ?? Decode(109, 1025, 12);

        public static string StringEntry110() => StringCache[110] ?? Decode(110, 1037, 17);

        public static string StringEntry111() => StringCache[111] ?? Decode(111, 1054, 11);

        public static string StringEntry112() => StringCache[112] ?? Decode(112, 1065, 9);

        public static string StringEntry113() => StringCache[113] ?? Decode(113, 1074, 4);

        public static string StringEntry114() => StringCache[114] ?? Decode(114, 1078, 17);

        public static string StringEntry115() => StringCache[115] ?? Decode(115, 1095, 11);

        public static string StringEntry116() => StringCache[116] ?? Decode(116, 1106, 9);

        public static string StringEntry117() => StringCache[117] ?? Decode(117, 1115, 6);

        public static string StringEntry118() => StringCache[118] ?? Decode(118, 1121, 17);

        public static string StringEntry119() => StringCache[119] ?? Decode(119, 1138, 11);

        public static string StringEntry120() => StringCache[120] ?? Decode(120, 1149, 9);

        public static string StringEntry121() => StringCache[121] ?? Decode(121, 1158, 8);

        public static string StringEntry122() => StringCache[122] ?? Decode(122, 1166, 17);

        public static string StringEntry123() => StringCache[123] ?? Decode(123, 1183, 11);

        public static string StringEntry124() => StringCache[124] ?? Decode(124, 1194, 9);

        public static string StringEntry125() => StringCache[125] ?? Decode(125, 1203, 8);

        public static string StringEntry126() => StringCache[126] ?? Decode(126, 1211, 9);

        public static string StringEntry127() => StringCache[127] ?? Decode(127, 1220, 19);

        public static string StringEntry128() => StringCache[128] ?? Decode(128, 1239, 7);

        public static string StringEntry129() => StringCache[129] ?? Decode(129, 1246, 5);

        public static string StringEntry130() => StringCache[130] ?? Decode(130, 1251, 7);

        public static string StringEntry131() => StringCache[131] ?? Decode(131, 1258, 5);

        public static string StringEntry132() => StringCache[132] ?? Decode(132, 1263, 15);

        /// <summary>
        /// This is the longest slice, at 28 bytes. 1278 plus 28 is 1306, which matches the offset
        /// of entry 134, so the chain stays unbroken here.
        /// </summary>
        public static string StringEntry133() => StringCache[133] ?? Decode(133, 1278, 28);

        public static string StringEntry134() => StringCache[134] ?? Decode(134, 1306, 9);

        /// <summary>
        /// Entries 135, 137 and 138 are one byte each. Entry 136 sits between them at 1316 plus 12,
        /// which is 1328, and the chain still lines up at 1329 and 1330.
        /// </summary>
        public static string StringEntry135() => StringCache[135] ?? Decode(135, 1315, 1);

        public static string StringEntry136() => StringCache[136] ?? Decode(136, 1316, 12);

        public static string StringEntry137() => StringCache[137] ?? Decode(137, 1328, 1);

        public static string StringEntry138() => StringCache[138] ?? Decode(138, 1329, 1);

        public static string StringEntry139() => StringCache[139] ?? Decode(139, 1330, 14);

        public static string StringEntry140() => StringCache[140] ?? Decode(140, 1344, 10);

        public static string StringEntry141() => StringCache[141] ?? Decode(141, 1354, 4);

        public static string StringEntry142() => StringCache[142] ?? Decode(142, 1358, 4);

        public static string StringEntry143() => StringCache[143] ?? Decode(143, 1362, 10);

        public static string StringEntry144() => StringCache[144] ?? Decode(144, 1372, 15);

        public static string StringEntry145() => StringCache[145] ?? Decode(145, 1387, 9);

        public static string StringEntry146() => StringCache[146] ?? Decode(146, 1396, 14);

        public static string StringEntry147() => StringCache[147] ?? Decode(147, 1410, 11);

        public static string StringEntry148() => StringCache[148] ?? Decode(148, 1421, 5);

        public static string StringEntry149() => StringCache[149] ?? Decode(149, 1426, 10);

        public static string StringEntry150() => StringCache[150] ?? Decode(150, 1436, 10);

        /// <summary>
        /// This is the last entry: 1446 plus 14 is 1460, the highest byte position any accessor
        /// reads. The cache index 151 is the last valid slot of the 152-slot array.
        /// </summary>
        public static string StringEntry151() => StringCache[151] ?? Decode(151, 1446, 14);

        /// <summary>
        /// The runtime runs this type initializer once, before the first access to any static
        /// member. It also blocks other threads until the initializer completes. That guarantees
        /// EncodedData is already transformed when any accessor or Decode reads it. If the
        /// initializer throws, every later use of the class fails with a
        /// TypeInitializationException.
        /// </summary>
        static StringTable()
        {
            // The size 152 covers accessors 0 through 151. It must match the highest index used by
            // any accessor plus one, or the cache store in Decode throws IndexOutOfRangeException.
            StringCache = new string[152];

            // The bytes in this literal are stored in transformed form and become UTF-8 only after
            // the loop below. To change a string, take its new UTF-8 bytes and apply the same
            // transform at their final positions. Then adjust the offsets and lengths of every
            // later accessor. Inserting bytes changes the positions of all later bytes, so those
            // bytes must be transformed again with their new positions.
            EncodedData = new byte[]{254, 202, 202, 234, 193, 193, 216, 223, 205, 207, 145, 245, 199, 197, 244, 196, 221, 222, 137, 254, 204, 214, 216, 237, 219, 208, 196, 196, 196, 210, 246, 218, 242, 186, 185, 217, 231, 236, 248, 248, 240, 230, 194, 238, 254, 182, 180, 201, 251, 249, 253, 245, 170, 221, 243, 241, 246, 179, 228, 232, 230, 242, 174, 197, 133, 130, 134, 157, 157, 163, 133, 131, 135, 144, 163, 142, 139, 133, 139, 167, 149, 131, 204, 181, 159, 157, 153, 145, 193, 167, 137, 129, 147, 205, 183, 154, 167, 169, 167, 139, 161, 183, 255, 129, 163, 161, 165, 173, 244, 133, 171, 169, 190, 251, 155, 182, 178, 176, 174, 253, 232, 159, 177, 179, 179, 187, 229, 150, 69, 71, 71, 91, 14, 21, 111, 69, 71, 64, 75, 99, 73, 95, 22, 118, 82, 84, 79, 25, 89, 77, 85, 89, 18, 27, 118, 6, 31, 116, 92, 80, 105, 96, 74, 102, 118, 62, 95, 99, 99, 115, 32, 117, 105, 39, 99, 119, 115, 127, 56, 119, 113, 123, 121, 110, 50, 59, 86, 40, 63, 80, 102, 122, 31, 27, 42, 6, 22, 92, 32, 8, 20, 6, 12, 51, 7, 3, 13, 10, 56, 14, 12, 13, 17, 17, 78, 63, 23, 31, 31, 6, 86, 22, 84, 17, 56, 42, 63, 32, 32, 40, 30, 44, 38, 42, 47, 3, 51, 51, 48, 42, 52, 106, 25, 59, 49, 41, 57, 125, 51, 115, 52, 35, 55, 32, 61, 59, 205, 236, 218, 198, 219, 223, 238, 194, 218, 145, 226, 206, 202, 195, 132, 246, 206, 222, 200, 245, 223, 221, 217, 209, 138, 233, 138, 229, 211, 207, 192, 247, 229, 243, 188, 184, 190, 195, 237, 239, 231, 239, 185, 216, 188, 211, 225, 253, 238, 217, 247, 225, 171, 211, 253, 255, 247, 255, 161, 161, 206, 173, 192, 240, 146, 159, 170, 134, 150, 217, 171, 159, 141, 150, 144, 163, 137, 159, 213, 182, 147, 129, 157, 181, 159, 157, 153, 145, 197, 167, 149, 137, 130, 181, 155, 141, 249, 250, 230, 249, 254, 255, 252, 129, 163, 161, 165, 173, 240, 147, 161, 189, 174, 153, 183, 161, 236, 147, 189, 191, 183, 191, 229, 133, 179, 175, 160, 151, 69, 83, 25, 125, 79, 77, 124, 76, 69, 70, 18, 113, 73, 75, 69, 87, 26, 111, 74, 88, 93, 84, 85, 83, 85, 116, 66, 94, 67, 71, 118, 90, 114, 61, 88, 102, 98, 110, 126, 45, 102, 106, 115, 117, 103, 105, 103, 96, 58, 104, 108, 124, 110, 92, 116, 120, 113, 120, 82, 126, 110, 35, 81, 123, 11, 9, 4, 12, 78, 11, 5, 30, 22, 2, 14, 2, 3, 71, 23, 17, 31, 11, 44, 28, 6, 11, 62, 18, 10, 68, 55, 3, 25, 2, 4, 55, 37, 51, 125, 25, 33, 35, 45, 63, 98, 34, 46, 38, 42, 34, 100, 40, 63, 58, 43, 44, 44, 58, 49, 56, 60, 39, 2, 48, 50, 62, 59, 23, 223, 223, 220, 198, 192, 156, 254, 200, 206, 194, 212, 200, 208, 194, 132, 209, 213, 155, 212, 216, 205, 203, 156, 206, 215, 212, 221, 212, 216, 195, 230, 212, 238, 226, 231, 203, 251, 251, 248, 226, 236, 183, 193, 227, 245, 232, 232, 240, 238, 254, 223, 235, 241, 234, 236, 223, 253, 235, 164, 193, 249, 251, 245, 231, 202, 138, 134, 142, 130, 138, 204, 158, 135, 151, 148, 136, 136, 128, 151, 167, 143, 143, 140, 150, 144, 205, 184, 152, 158, 150, 132, 148, 180, 130, 128, 129, 165, 165, 249, 135, 171, 184, 128, 164, 177, 183, 130, 174, 190, 246, 136, 164, 184, 190, 180, 232, 236, 158, 184, 185, 187, 167, 185, 190, 184, 182, 184, 245, 75, 69, 79, 69, 75, 92, 22, 20, 18, 23, 21, 18, 22, 21, 22, 11, 15, 10, 0, 8, 11, 10, 127, 82, 95, 81, 95, 115, 89, 79, 1, 121, 107, 105, 109, 101, 63, 62, 69, 99, 97, 113, 101, 96, 107, 98, 106, 113, 58, 122, 118, 126, 114, 122, 38, 94, 122, 118, 115, 122, 84, 120, 108, 38, 58, 4, 4, 8, 28, 79, 24, 31, 3, 0, 11, 8, 8, 0, 68, 10, 20, 91, 80, 63, 70, 86, 40, 28, 16, 35, 17, 22, 19, 68, 59, 23, 32, 46, 43, 61, 110, 28, 34, 44, 50, 4, 50, 46, 51, 55, 6, 42, 34, 108, 23, 59, 52, 58, 63, 41, 114, 0, 62, 48, 38, 119, 25, 58, 206, 206, 219, 235, 219, 219, 216, 194, 204, 151, 227, 205, 195, 198, 214, 133, 251, 215, 212, 251, 203, 203, 200, 210, 220, 128, 227, 212, 218, 210, 215, 193, 170, 202, 228, 229, 222, 230, 239, 249, 247, 241, 229, 195, 233, 255, 189, 171, 211, 246, 249, 254, 251, 207, 245, 254, 230, 230, 226, 244, 212, 248, 236, 172, 169, 131, 141, 138, 133, 173, 131, 149, 211, 215, 167, 147, 143, 151, 180, 140, 153, 143, 141, 139, 155, 189, 147, 133, 202, 221, 185, 156, 151, 144, 145, 165, 163, 168, 188, 188, 188, 170, 142, 162, 186, 251, 131, 169, 163, 164, 175, 135, 181, 163, 233, 234, 144, 186, 189, 175, 183, 160, 164, 129, 191, 180, 160, 160, 88, 78, 106, 70, 86, 24, 2, 100, 79, 66, 71, 68, 118, 78, 71, 81, 79, 73, 93, 123, 81, 71, 11, 126, 90, 86, 83, 90, 116, 88, 76, 4, 56, 95, 105, 103, 105, 106, 98, 121, 82, 106, 99, 117, 115, 117, 97, 71, 117, 99, 46, 55, 87, 114, 125, 122, 119, 67, 121, 114, 98, 98, 102, 112, 40, 4, 16, 95, 45, 7, 9, 14, 9, 33, 15, 25, 87, 86, 52, 0, 8, 11, 29, 23, 26, 22, 31, 8, 30, 18, 2, 33, 31, 20, 0, 0, 56, 46, 10, 38, 54, 122, 98, 4, 47, 34, 39, 36, 22, 46, 39, 49, 47, 41, 61, 27, 49, 39, 105, 30, 58, 54, 51, 58, 20, 56, 44, 100, 154, 226, 198, 221, 203, 221, 223, 200, 193, 215, 201, 206, 200, 247, 205, 198, 206, 206, 202, 220, 252, 208, 196, 137, 156, 250, 221, 208, 209, 210, 228, 220, 233, 255, 253, 251, 235, 205, 227, 245, 182, 192, 232, 228, 229, 236, 198, 234, 226, 162, 214, 246, 250, 250, 204, 244, 241, 231, 229, 227, 243, 213, 251, 237, 217, 197, 161, 132, 143, 136, 137, 189, 139, 128, 148, 148, 148, 130, 166, 138, 130, 200, 187, 145, 155, 156, 151, 191, 157, 139, 200, 178, 147, 153, 128, 144, 184, 155, 161, 170, 186, 186, 190, 168, 128, 172, 184, 243, 232, 142, 169, 164, 189, 190, 136, 176, 189, 171, 169, 175, 183, 145, 191, 169, 228, 148, 188, 176, 73, 64, 106, 70, 86, 24, 97, 68, 70, 83, 79, 72, 72, 83, 116, 76, 89, 79, 77, 75, 91, 125, 83, 69, 3, 29, 121, 92, 87, 80, 81, 101, 99, 104, 124, 124, 124, 106, 78, 98, 122, 50, 67, 105, 99, 100, 111, 71, 117, 99, 46, 92, 112, 123, 108, 114, 123, 125, 100, 82, 126, 114, 119, 126, 40, 4, 16, 92, 33, 13, 6, 8, 1, 23, 64, 50, 8, 6, 20, 69, 53, 21, 88, 81, 56, 76, 85, 63, 7, 7, 4, 30, 24, 66, 32, 20, 39, 42, 37, 11, 59, 59, 56, 34, 44, 117, 9, 49, 50, 38, 40, 22, 52, 58, 40, 30, 44, 54, 56, 14, 55, 39, 36, 56, 56, 48, 13, 52, 216, 207, 108, 24, 195, 204, 104, 28, 130, 96, 7, 200, 220, 206, 201, 133, 219, 201, 217, 122, 25, 211, 221, 207, 118, 2, 247, 227, 255, 243, 235, 230, 195, 209, 205, 241, 173, 172, 175, 161, 161, 160, 176, 175, 182, 183, 180, 181, 227, 225, 223, 203, 215, 219, 195, 223, 221, 223, 212, 206, 197, 222, 206, 208, 173, 185, 161, 173, 177, 163, 169, 187, 167, 175, 179, 175, 167, 183, 163, 183, 179, 191, 191, 171, 183, 187, 163, 190, 189, 191, 191, 163, 177, 165, 189, 177, 149, 137, 135, 133, 138, 144, 143, 130, 142, 140, 146, 134, 148, 142, 128, 154, 142, 130, 136, 156, 153, 141, 149, 153, 141, 145, 159, 157, 146, 136, 128, 140, 122, 110, 120, 70, 66, 78, 94, 108, 65, 74, 76, 64, 84, 100, 75, 80, 84, 79, 127, 107, 119, 123, 99, 126, 125, 127, 127, 67, 113, 69, 93, 81, 94, 106, 114, 108, 98, 106, 107, 97, 65, 108, 110, 117, 116, 104, 104, 85, 123, 114, 118, 109 };
            // Each position is processed exactly once, in place. Running this loop a second time
            // would apply the same XOR again and undo the first pass. That is also why the stored
            // form of a byte can be made by applying this same transform to plain text.
            for (int i = 0; i < EncodedData.Length; i++)
            {
                // Each byte is XORed with its own position and with 170. The int result is cut
                // down to a byte, so only the low 8 bits of i count, and the key pattern repeats
                // every 256 positions. For example, position 1 uses 1 XOR 170, which is 171.
                // Position 300 uses its low byte 44, and 44 XOR 170 is 134. Position 256 uses 0
                // XOR 170, the same key as position 0.
                EncodedData[i] = (byte)(EncodedData[i] ^ i ^ 170);
            }
        }

    }

}
