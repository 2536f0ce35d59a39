/*
 * Holds the embedded resource names of fourteen stamp annotation appearances as string constants.
 * Each name ends in a stamp label followed by Appearance.dat under a Resources.Annotations path.
 * Because they are const, the names can be used in switch cases and attribute arguments as well as
 * in ordinary code. Each value has to match the name of its embedded resource exactly for that
 * resource to be found by name, so renaming a resource file means changing its constant too.
 */
namespace GARSALIX.Components.PDF4NET
{
    #region Using Directives

    using GARSALIX.Components.PDF4NET.Annotations;
    using GARSALIX.Components.PDF4NET.Cos;
    using GARSALIX.Components.PDF4NET.Graphics;

    #endregion

    /// <summary>
    /// Names of the embedded resources holding the stamp annotation appearances.
    /// </summary>
    internal class StampAnnotationResourceNames
    {
        #region Member Variables

        /// <summary>
        /// A new stamp needs both an embedded .dat file and a constant here whose text matches that
        /// file's resource name.
        /// </summary>
        public const string ApprovedAppearance = "GARSALIX.Components.PDF4NET.GARSALIX.Components.PDF4NET.Resources.Annotations.StampAnnotationApprovedAppearance.dat";
        public const string AsIsAppearance = "GARSALIX.Components.PDF4NET.GARSALIX.Components.PDF4NET.Resources.Annotations.StampAnnotationAsIsAppearance.dat";
        public const string ConfidentialAppearance = "GARSALIX.Components.PDF4NET.GARSALIX.Components.PDF4NET.Resources.Annotations.StampAnnotationConfidentialAppearance.dat";
        public const string DepartmentalAppearance = "GARSALIX.Components.PDF4NET.GARSALIX.Components.PDF4NET.Resources.Annotations.StampAnnotationDepartmentalAppearance.dat";
        public const string DraftAppearance = "GARSALIX.Components.PDF4NET.GARSALIX.Components.PDF4NET.Resources.Annotations.StampAnnotationDraftAppearance.dat";
        public const string ExperimentalAppearance = "GARSALIX.Components.PDF4NET.GARSALIX.Components.PDF4NET.Resources.Annotations.StampAnnotationExperimentalAppearance.dat";
        public const string ExpiredAppearance = "GARSALIX.Components.PDF4NET.GARSALIX.Components.PDF4NET.Resources.Annotations.StampAnnotationExpiredAppearance.dat";
        public const string FinalAppearance = "GARSALIX.Components.PDF4NET.GARSALIX.Components.PDF4NET.Resources.Annotations.StampAnnotationFinalAppearance.dat";
        public const string ForCommentAppearance = "GARSALIX.Components.PDF4NET.GARSALIX.Components.PDF4NET.Resources.Annotations.StampAnnotationForCommentAppearance.dat";
        public const string ForPublicReleaseAppearance = "GARSALIX.Components.PDF4NET.GARSALIX.Components.PDF4NET.Resources.Annotations.StampAnnotationForPublicReleaseAppearance.dat";
        /// <summary>
        /// NotApproved and NotForPublicRelease are separate entries from Approved and
        /// ForPublicRelease, and each points to its own file.
        /// </summary>
        public const string NotApprovedAppearance = "GARSALIX.Components.PDF4NET.GARSALIX.Components.PDF4NET.Resources.Annotations.StampAnnotationNotApprovedAppearance.dat";
        public const string NotForPublicReleaseAppearance = "GARSALIX.Components.PDF4NET.GARSALIX.Components.PDF4NET.Resources.Annotations.StampAnnotationNotForPublicReleaseAppearance.dat";
        public const string SoldAppearance = "GARSALIX.Components.PDF4NET.GARSALIX.Components.PDF4NET.Resources.Annotations.StampAnnotationSoldAppearance.dat";
        /// <summary>
        /// TopSecret is the last of the fourteen names; no member gathers them into a list, so code
        /// that goes over all stamps has to name each constant.
        /// </summary>
        public const string TopSecretAppearance = "GARSALIX.Components.PDF4NET.GARSALIX.Components.PDF4NET.Resources.Annotations.StampAnnotationTopSecretAppearance.dat";

        #endregion

        #region Constructors

        /// <summary>
        /// The constructor does nothing; the constants are read through the class name, so an
        /// instance holds no data.
        /// </summary>
        public StampAnnotationResourceNames()
        {
        }

        #endregion
    }
}
