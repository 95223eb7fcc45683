/*
 * Supplies a fixed pair of skin name strings.
 */
namespace DevExpress.UserSkins {
    public class BRAVIREN {
        public BRAVIREN() { }

        /// <summary>
        /// Each read returns a newly built two-element array.
        /// </summary>
        public string[] SkinInfo1 =>
            new string[] {
                "BRAVIREN_Secure",
                "braviren_secure."
            };
    }
}
