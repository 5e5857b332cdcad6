namespace Infragistics.Shared
{
    #region Using Directives
    
    using System;
    using System.ComponentModel;

    #endregion

    /// <summary>
	/// Version information for an assembly.
	/// </summary>
	internal sealed class AssemblyVersion
	{
		public const string MajorMinor			= "21.2";
		public const string Build				= "20212";
		public const string Revision			= "77";
		public const string Version				= MajorMinor+"."+Build+"."+Revision;
		public const string FileVersion			= Version;

		public const string ToolBoxBitmapFolder = "ToolboxBitmaps.CLR2.";
		public const string CompanyName			= "Infragistics Inc.";
		public const string EndCopyrightYear		= "2021";
		public const string SatelliteContractVersion = "21.2.0.0";

#if DEBUG
        public const string Configuration       = "Debug";
#else
        public const string Configuration       = "Release";
#endif

        internal const string PublicKeyToken        = "7dd5c3163f2cd0cb";

		[EditorBrowsable( EditorBrowsableState.Never )]
		public const string UnitTestPublicKey = "00240000048000009400000006020000002400005253413100040000010001009d36715990915d884d630c397a6cd086373bc6d2790a6908be054327bad89268a3d5786ab19a7bd6035483894b28ec93e6d70ee3c56dfc9255310bc19efc9fc303e31b5944d2574ec350178d32ce46180f63e1d42cfa11b2e43c0b2d86b765544c8f47e1e94e4c56d3255e9c0440c5c21099226b36c9b9a0839a804d314277c2";        
        
        internal const string PublicKeyToken_WF = "7dd5c3163f2cd0cb";
        public const string PublicKey_WF = "002400000480000094000000060200000024000052534131000400000100010001afa6285b0af5cdd03aa2b6fdaf33fc4759cf9cd9bcf8b778ae60b9fcf71fc8126b78dbf930519614013b7999297907dd9c00bcc487a14f4c6733fe9adb96c053f005d7148f1666fcb882a0f9ba4307c85694b3322889dab357ad5cefd72ccc45e1b6973bdd2f15b2a300077b8d9de30739200887c5407c8a68c90345cbc4f1";

        internal const string PublicKeyToken_WF_NC = "7dd5c3163f2cd0cb";
        internal const string PublicKey_WF_NC = "002400000480000094000000060200000024000052534131000400000100010001afa6285b0af5cdd03aa2b6fdaf33fc4759cf9cd9bcf8b778ae60b9fcf71fc8126b78dbf930519614013b7999297907dd9c00bcc487a14f4c6733fe9adb96c053f005d7148f1666fcb882a0f9ba4307c85694b3322889dab357ad5cefd72ccc45e1b6973bdd2f15b2a300077b8d9de30739200887c5407c8a68c90345cbc4f1";

		[EditorBrowsable( EditorBrowsableState.Never )]
		public const string PublicKey_XPlatform = "002400000480000094000000060200000024000052534131000400000100010001afa6285b0af5cdd03aa2b6fdaf33fc4759cf9cd9bcf8b778ae60b9fcf71fc8126b78dbf930519614013b7999297907dd9c00bcc487a14f4c6733fe9adb96c053f005d7148f1666fcb882a0f9ba4307c85694b3322889dab357ad5cefd72ccc45e1b6973bdd2f15b2a300077b8d9de30739200887c5407c8a68c90345cbc4f1";

        public const string ProductTitleSuffix  = "";

		#region Constructors

		/// <summary>
		/// Prevents a default instance of the <see cref="AssemblyVersion"/> class from being created.
		/// </summary>
		private AssemblyVersion() { }

		#endregion Constructors
	}
}
