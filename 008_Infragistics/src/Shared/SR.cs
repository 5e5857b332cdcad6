namespace Infragistics.Shared
{
	using System;
	using System.Globalization;
	using System.ComponentModel;
	using System.Reflection;
	using System.Resources;

    /// <summary>
    /// Resource loader class
    /// </summary>
    internal sealed class SR
	{
		/// <summary>
		/// Lazily created singleton, built with double-checked locking in GetLoader.
		/// </summary>
		private static SR loader = null;  // Singleton
		private ResourceManager[] resources;
		private const string resource = "Infragistics.Win.UltraWinTabControl.strings";
		
		private SR()
		{
            // The resource constant may list several base names separated by ';'. Empty entries
            // are skipped, so the array is sized to the non-empty names. For example, "a;;b" gives
            // 2.
            string[] resourceNames = resource.Split(';');
            int length = 0;
            foreach (string singleResource in resourceNames)
            {
                if (singleResource != null && singleResource.Length > 0)
                    length++;
            }

            resources = new ResourceManager[length];

			Assembly assembly = this.GetType().Assembly;
			
			int index = 0;
			foreach (string singleResource in resourceNames)
			{
				if (singleResource != null && singleResource.Length > 0)
					resources[index++] = new ResourceManager(singleResource, assembly);
			}
		}

		private static SR GetLoader()
		{
			if ( loader == null )
			{
				lock ( typeof(SR) )
				{
					if ( loader == null )
						loader = new SR();

				}
			}
			
			return loader;
		}
		
		/// <summary>
		/// Looks up the resource for the specified culture
		/// </summary>
		/// <param name="name">The resource name</param>
		public static string GetString( string name )
		{
			return GetString( (CultureInfo)null, name);
		}

		/// <summary>
		/// Looks up the resource for teh specified culture and format
		/// </summary>
		/// <param name="name">The resource name</param>
		/// <param name="args">format parameters</param>
		public static string GetString( string name, params object[] args )
		{
			return GetString( (CultureInfo)null, name, args);
		}
		
		/// <summary>
		/// Looks up the resource for the specified culture
		/// </summary>
		/// <param name="culture">The culture to use, or null to use current culture</param>
		/// <param name="name">The resource name</param>
		public static string GetString( CultureInfo culture, string name)
		{
			return GetString( culture, name, null);
		}

		/// <summary>
		/// Looks up the resource for teh specified culture and format
		/// </summary>
		/// <param name="culture">The culture to use, or null to use current culture</param>
		/// <param name="name">The resource name</param>
		/// <param name="args">format parameters</param>
		public static string GetString( CultureInfo culture, string name, params object[] args )
		{
            return SR.GetStringHelper( true, culture, name, args );
		}

        /// <summary>
        /// Customized strings, when allowed, take priority over assembly resources. A missing
        /// resource yields an empty string, never null.
        /// </summary>
        private static string GetStringHelper( bool allowCustomizedStrings, CultureInfo culture, string name, params object[] args )
        {
            string ret = null;

            if ( allowCustomizedStrings )
                ret = global::ResourceCustomizerLocator.Customizer.GetCustomizedString( name );

            if ( null == ret )
            {
                SR ldr = SR.GetLoader();
                
                if ( null == ldr )
                    return String.Empty;

                ret = ldr.GetString(name, culture);
                if ( ret == null )
					ret = String.Empty;
            }

			// Formatting is skipped when there are no args or the string has at most two
			// characters, too short to hold a "{0}" placeholder. A format failure returns the
			// unformatted text.
			if ( null != args && 0 != args.Length && ret.Length > 2 )
			{
				try
				{
					ret = string.Format( null, ret, args );
				}
				catch{}
			}

            return ret;
        }

		/// <summary>
		/// Resource managers are searched in declared order, and the first non-null match wins.
		/// </summary>
		private string GetString( string name, CultureInfo culture )
		{
			foreach ( ResourceManager rm in resources )
			{
				string s = rm.GetString( name, culture );

				if ( s != null )
					return s;
			}

			return null;
		}

        /// <summary>
        /// Looks up the resource for teh specified culture and format. Doesn't use ResourceCustomization.
        /// </summary>
        /// <param name="name">The resource name</param>
        public static string GetUncustomizedString( string name )
        {
            return GetUncustomizedString( (CultureInfo)null, name );
        }

        /// <summary>
        /// Looks up the resource for teh specified culture and format. Doesn't use ResourceCustomization.
        /// </summary>
        /// <param name="name">The resource name</param>
        /// <param name="args">format parameters</param>
        public static string GetUncustomizedString( string name, params object[] args )
        {
            return GetUncustomizedString( (CultureInfo)null, name, args );
        }

        /// <summary>
        /// Looks up the resource for the specified culture. Doesn't use ResourceCustomization.
        /// </summary>
        /// <param name="culture">The culture to use, or null to use current culture</param>
        /// <param name="name">The resource name</param>
        public static string GetUncustomizedString( CultureInfo culture, string name )
        {
            return GetUncustomizedString( culture, name, null );
        }

        /// <summary>
        /// Looks up the resource for teh specified culture and format. Doesn't use ResourceCustomization.
        /// </summary>
        /// <param name="culture">The culture to use, or null to use current culture</param>
        /// <param name="name">The resource name</param>
        /// <param name="args">format parameters</param>
        public static string GetUncustomizedString( CultureInfo culture, string name, params object[] args )
        {
            return SR.GetStringHelper( false, culture, name, args );
        }
        
        /// <summary>
        /// Looks up the resource..
        /// </summary>
        /// <param name="name">The resource name</param>
        public static object GetObject( string name )
		{
			return GetObject( null, name);
		}

		/// <summary>
		/// Looks up the resource for the specified culture
		/// </summary>
		/// <param name="culture">The culture to use, or null to use current culture</param>
		/// <param name="name">The resource name</param>
		public static object GetObject( CultureInfo culture, string name )
		{
			SR ldr = SR.GetLoader();
			if ( null == ldr )
				return null;

			return ldr.GetObject( name, culture );
		}

		private object GetObject( string name, CultureInfo culture )
		{
			foreach ( ResourceManager rm in resources )
			{
				object o = rm.GetObject( name, culture );

				if ( o != null )
					return o;
			}

			return null;
		}
	}

	/// <summary>
	/// Customized LocalizedCategoryAttribute that uses resources.
	/// </summary>
	[AttributeUsage(AttributeTargets.All, AllowMultiple=false, Inherited=true)]
	internal sealed class LocalizedCategoryAttribute : CategoryAttribute
	{
        
		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="category">The category name</param>
		public LocalizedCategoryAttribute( string category )
			: base(category)
		{
		}

		/// <summary>
		/// Gets a localized string for the specified value
		/// </summary>
		/// <param name="value">The value to get a localized string for</param>
		protected override string GetLocalizedString(string value)
		{
            // Category names bypass customization and always come from the assembly resources.
            return SR.GetUncustomizedString( value );
		}
	}
    
    /// <summary>
	/// Customized LocalizedDescriptionAttribute that uses resources.
	/// </summary>
	[AttributeUsage(AttributeTargets.All, AllowMultiple=false, Inherited=true)]
	internal sealed class LocalizedDescriptionAttribute : System.ComponentModel.DescriptionAttribute
	{
        
		private bool loaded;

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="description">The description</param>
		public LocalizedDescriptionAttribute( string description )
			: base(description)
		{
		}

		/// <summary>
		/// Gets a description
		/// </summary>
		public override string Description
		{
			get
			{
				// The description is resolved once and cached in DescriptionValue. Later reads
				// return the localized text.
				if (!loaded)
				{
					this.loaded = true;
                    this.DescriptionValue = SR.GetUncustomizedString( base.Description );
				}
				return base.Description;
			}
		}
	}

    /// <summary>
    /// Custimized LocalizedUltraPropertyPageAttribute that uses resources contained in this assembly.
    /// </summary>
    [AttributeUsage( AttributeTargets.Class, AllowMultiple = true )]
    internal sealed class LocalizedUltraPropertyPageAttribute : UltraPropertyPageAttribute
    {
        /// <summary>
        /// Initializes a new <see cref="LocalizedUltraPropertyPageAttribute"/>
        /// </summary>
        /// <param name="tabCaption"><see cref="UltraPropertyPageAttribute.TabCaption"/></param>
        /// <param name="ultraPropControlType"><see cref="UltraPropertyPageAttribute.UltraPropControlType"/></param>
        public LocalizedUltraPropertyPageAttribute( string tabCaption, Type ultraPropControlType )
            : base( tabCaption, ultraPropControlType ) { }

        /// <summary>
        /// Initializes a new <see cref="LocalizedUltraPropertyPageAttribute"/>
        /// </summary>
        /// <param name="tabCaption"><see cref="UltraPropertyPageAttribute.TabCaption"/></param>
        /// <param name="ultraPropControlType"><see cref="UltraPropertyPageAttribute.UltraPropControlType"/></param>
        public LocalizedUltraPropertyPageAttribute( string tabCaption, string ultraPropControlType )
            : base( tabCaption, ultraPropControlType ) { }

        /// <summary>
        /// <see cref="UltraPropertyPageAttribute.TabCaption"/>
        /// </summary>
        public override string TabCaption
        {
            get
            {
                return SR.GetUncustomizedString( base.TabCaption );
            }
        }
    }
    
    /// <summary>
    /// Customized LocalizedDisplayNameAttribute that uses resources.
    /// </summary>
    [AttributeUsage( AttributeTargets.Property | AttributeTargets.Field, AllowMultiple = false, Inherited = true )]
    internal sealed class LocalizedDisplayNameAttribute : DisplayNameAttribute
    {
        bool loaded;
        string resourceName;
        string displayName;

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="resourceName">The key within the resources to obtain the string from.</param>
        public LocalizedDisplayNameAttribute( string resourceName )
        {
            this.resourceName = resourceName;
        }

        /// <summary>
        /// Gets the display name for a property, event, or public void method that takes no arguments stored in this attribute.
        /// </summary>
        public override string DisplayName
        {
            get
            {
                if ( !loaded )
                {
                    loaded = true;
                    // Unlike the other attributes, display names go through customization. A
                    // missing key gives an empty display name.
                    this.displayName = SR.GetString( resourceName );
                }

                return this.displayName;
            }
        }
    }
}
