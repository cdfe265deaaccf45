/*
 * Groups compile-time string constants naming this assembly, its product, its description and its
 * string resource base, together with the build configuration and a product title suffix.
 */
using Infragistics.Shared;

/// <summary>
/// References to currently built assemblies.
/// </summary>
internal class AssemblyRef
{
	#region Member Variables

	public const string BaseResourceName                = "Infragistics.Documents.Core.strings";
	
	internal const string AssemblyPrefix                = "Pelvalio";
	internal const string AssemblyName                  = "Pelvalio.Documents.Core.v11.2";
	internal const string AssemblyProduct				= "Pelvalio.Documents.Core";
	internal const string AssemblyDescriptionBase       = "Infragistics Document Core class library";
	/// <summary>
	/// Holds the same value as AssemblyVersion.Configuration, but the two are separate constants,
	/// so changing one leaves the other as it is.
	/// </summary>
	internal const string Configuration                 = "Release";
	
	internal const string ProductTitleSuffix			= "";

	#endregion //Member Variables
}
