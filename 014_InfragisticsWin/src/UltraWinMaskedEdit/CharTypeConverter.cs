using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Drawing.Design;
using System.Globalization;
using System.Resources;
using System.Runtime.Serialization.Formatters;
using System.Security;
using System.Security.Permissions;

namespace Infragistics.Win.UltraWinMaskedEdit
{
	/// <summary>
	/// Custom type converter that allows char property values to be
	/// converted from strings, which makes it easier to manage property
	/// values that use chars in the designer.
	/// </summary>
	public class CharTypeConverter : CharConverter
	{
		/// <summary>
		/// Constructor for CharTypeConverter.
		/// </summary>
		public CharTypeConverter()
			: base()
		{
		}

		/// <summary>
		/// Overriden. Converts string representation of a char to char.
		/// </summary>
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			// A one-character string becomes that char directly. Any other value, including empty
			// or longer strings, falls back to CharConverter.
			if ( value is string )
			{
				string str = (string)value;
				if ( 1 == str.Length )
					return str[0];
			}
			return base.ConvertFrom( context, culture, value );
		}
	}
}
