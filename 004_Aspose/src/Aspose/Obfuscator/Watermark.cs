/*
 * Attribute that keeps one string, passed to the constructor and read or replaced through Value.
 */
using System;

namespace Aspose.Obfuscator
{
	public class Watermark : Attribute
	{
		private string text;

		public virtual string Value
		{
			get
			{
				return this.text;
			}
			set
			{
				this.text = value;
			}
		}

		public Watermark(string value)
		{
			this.text = value;
		}
	}
}
