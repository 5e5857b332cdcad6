using System.Globalization;
using System.Reflection;
using System.Resources;

namespace Infragistics.Shared
{
    /// <summary>
    /// This class contains all implementation of gettting strings from resx files.
    /// It will loop through all resource files, which are specified as resources,
    /// if string not found, return null.
    /// </summary>
    /// <remarks>
    /// This class is intended to be used by the StringLoader static class. This makes it easy to modify methods for getting string 
    /// resource, without dealing with resource manager.
    /// </remarks>
    internal sealed class SR
    {
        /// <summary>
        /// The single shared loader instance, created on first use.
        /// </summary>
        static SR loader;

        /// <summary>
        /// Array of resourceManager obj, and used to loop through all resource mangers to find strings
        /// </summary>
        ResourceManager[] resources;

        // Prevents a default instance of the <see cref="SR"/> class from being created.
        private SR()
        {
            // Get all resource names, and initiate resourceManager accordingly
            string[] resNames = "Infragistics.Documents.Word.strings".Split(';');
            // The name list is split on ';' and empty entries are skipped, so the array is counted
            // first to size it exactly.
            int nOfRes = 0;
            foreach (string str in resNames)
            {
                if (str != null && str.Length > 0)
                {
                    nOfRes++;
                }
            }

            this.resources = new ResourceManager[nOfRes];
            Assembly asembly = this.GetType().Assembly;
            
            nOfRes = 0;
            foreach (string str in resNames)
            {
                if (str != null && str.Length > 0)
                {
                    // Each manager reads from this assembly; their order sets lookup priority,
                    // since the first match wins.
                    this.resources[nOfRes++] = new ResourceManager(str, asembly);
                }
            }
        }

        /// <summary>
        /// Gets the loader.
        /// </summary>
        private static SR GetLoader()
        {
            // Double-checked locking: the outer test skips the lock once a loader exists, and the
            // inner test stops two threads both building one.
            if (SR.loader == null)
            {
                lock (typeof(SR))
                {
                    if (SR.loader == null)
                    {
                        // The loader is fully built before it is published to the static field, so
                        // no thread sees one that is half-made.
                        SR loader = new SR();

                        SR.loader = loader;
                    }
                }
            }

            return SR.loader;
        }

        #region public methods

        /// <summary>
        /// Gets the string.
        /// </summary>
        /// <param name="name">The name.</param>
        public static string GetString(string name)
        {
            return GetString(null, name, null);
        }

        /// <summary>
        /// Gets the string.
        /// </summary>
        /// <param name="name">The name.</param>
        /// <param name="args">The args.</param>
        public static string GetString(string name, params object[] args)
        {
            return GetString(null, name, args);
        }

        /// <summary>
        /// Gets the string.
        /// </summary>
        /// <param name="culture">The culture.</param>
        /// <param name="name">The name.</param>
        public static string GetString(CultureInfo culture, string name)
        {
            return GetString(culture, name, null);
        }

        /// <summary>
        /// Gets the string.
        /// </summary>
        /// <param name="culture">The culture.</param>
        /// <param name="name">The name.</param>
        /// <param name="args">The args.</param>
        public static string GetString(CultureInfo culture, string name, params object[] args)
        {
            return GetStringHelper( true, culture, name, args );
        }

        private static string GetStringHelper(bool allowCustomizedStrings, CultureInfo culture, string name, params object[] args)
        {
            string stringRetrieved = null;

            // if requested, check with the customizer
            if ( allowCustomizedStrings )
                stringRetrieved = ResourceCustomizerLocator.Customizer.GetCustomizedString( name );

            // if didn't retrieve a customized string, get the uncustomized one from our resx file
            if ( null == stringRetrieved )
            {
                SR loader = SR.GetLoader();
                // Missing strings come back as string.Empty, never null, so callers can use the
                // result without checking for null.
                if (loader == null)
                    return string.Empty;

                stringRetrieved = loader.GetString( name, culture );
            
                if (stringRetrieved == null)
                {
                    stringRetrieved = string.Empty;
                }
            }

            // Formatting happens only when there are arguments and the text is long enough to
            // contain a placeholder such as "{0}", which is 3 characters.
            if (args != null && args.Length > 0 && stringRetrieved.Length > 2)
            {
                try
                {
                    // A null provider makes string.Format use the current culture, not the culture
                    // passed in for lookup.
                    stringRetrieved = string.Format(null, stringRetrieved, args);
                }
                catch{}
            }

            return stringRetrieved;
        }

        #endregion //public methods

        #region private methods

        private string GetString(string name, CultureInfo culture)
        {
            string result;
            foreach (ResourceManager rMgr in resources)
            {
                // A null culture makes the ResourceManager use the current UI culture; managers
                // are tried in order until one finds the name.
                result = rMgr.GetString(name, culture);
                if (result != null)
                {
                    return result;
                }
            }

            return null;
        }

        #endregion //private methods

        #region public methods

        /// <summary>
        /// Returns the specified localized string without giving a ResourceCustomizerLocator a chance to intercept.
        /// If you need to retrieve a copy of the string that does not already exist in the customizer's dictionary, it's recommended that you use this. Because the existing code may not have been expecting the customizer to kick in when it asks for this.
        /// </summary>
        /// <param name="name">The name.</param>
        public static string GetUncustomizedString(string name)
        {
            return GetUncustomizedString( null, name );
        }

        /// <summary>
        /// Returns the specified localized string without giving a ResourceCustomizerLocator a chance to intercept.
        /// If you need to retrieve a copy of the string that does not already exist in the customizer's dictionary, it's recommended that you use this. Because the existing code may not have been expecting the customizer to kick in when it asks for this.
        /// </summary>
        /// <param name="name">The name.</param>
        /// <param name="args">The args.</param>
        public static string GetUncustomizedString(string name, params object[] args)
        {
            return GetUncustomizedString( null, name, args );
        }

        /// <summary>
        /// Returns the specified localized string without giving a ResourceCustomizerLocator a chance to intercept.
        /// If you need to retrieve a copy of the string that does not already exist in the customizer's dictionary, it's recommended that you use this. Because the existing code may not have been expecting the customizer to kick in when it asks for this.
        /// </summary>
        /// <param name="culture">The culture.</param>
        /// <param name="name">The name.</param>
        public static string GetUncustomizedString(CultureInfo culture, string name)
        {
            return GetUncustomizedString( culture, name, null );
        }

        /// <summary>
        /// Returns the specified localized string without giving a ResourceCustomizerLocator a chance to intercept.
        /// If you need to retrieve a copy of the string that does not already exist in the customizer's dictionary, it's recommended that you use this. Because the existing code may not have been expecting the customizer to kick in when it asks for this.
        /// </summary>
        /// <param name="culture">The culture.</param>
        /// <param name="name">The name.</param>
        /// <param name="args">The args.</param>
        public static string GetUncustomizedString(CultureInfo culture, string name, params object[] args)
        {
            // Passing false skips the customizer, so only resource file text is returned.
            return GetStringHelper( false, culture, name, args );
        }

        #region GetObject

        /// <summary>
        /// Gets the object.
        /// </summary>
        /// <param name="name">The name.</param>
        public static object GetObject(string name)
        {
            return GetObject(null, name);
        }

        /// <summary>
        /// Gets the object.
        /// </summary>
        /// <param name="culture">The culture.</param>
        /// <param name="name">The name.</param>
        public static object GetObject(CultureInfo culture, string name)
        {
            SR loader = SR.GetLoader();

            // Unlike GetString, a missing object returns null rather than an empty value.
            if (loader == null)
                return null;

            return loader.GetObject(name, culture);
        }

        private object GetObject(string name, CultureInfo culture)
        {
            object result;
            foreach (ResourceManager rMgr in resources)
            {
                result = rMgr.GetObject(name, culture);
                if (result != null)
                {
                    return result;
                }
            }

            return null;
        }

        #endregion // GetObject

        #endregion // public methods
    }
}
