/*
 * Attribute carrying one string, passed to the constructor and later read or replaced through
 * Text.
 */
using System;

namespace Aspose.Obfuscator
{
	public class Watermark : Attribute
	{
		private string text;

		public Watermark(string text)
		{
			this.text = text;
		}

		public virtual string Text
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
	}
}
