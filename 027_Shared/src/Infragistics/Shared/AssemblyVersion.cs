/*
 * Defines version and company constants in one class that cannot be instantiated, and composes the
 * full version string from its parts at compile time.
 */
namespace Infragistics.Shared
{
    internal sealed class AssemblyVersion
    {
        public const string MajorMinor = "11.2";
        public const string Build = "20112";
		 
		public const string Revision = "1010";
		/// <summary>
		/// Joins the three parts above with dots, giving 11.2.20112.1010.
		/// </summary>
		public const string Version = MajorMinor + "." + Build + "." + Revision;

        public const string ToolBoxBitmapFolder = "ToolboxBitmaps.CLR2.";

		// The satellite contract version does not include the build and revision numbers.
        public const string CompanyName = "Infragistics Inc.";
        public const string EndCopyrightYear = "2011";
		public const string SatelliteContractVersion = "11.2.0.0";
		
		public const string Configuration = "Release";

		/// <summary>
		/// The private constructor stops the class from being instantiated, so it serves only as a
		/// holder for constants.
		/// </summary>
		private AssemblyVersion()
		{
		}
	}
}
