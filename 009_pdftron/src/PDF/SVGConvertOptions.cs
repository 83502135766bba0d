/*
 * Holds the settings for converting SVG in the dictionary inherited from OptionsBase: boolean
 * switches, font family names, language text, and fallback and forced sizes. Each setter writes
 * one key and returns this instance so settings can be chained. Each getter reads the same key and
 * returns a fixed default when the key is absent.
 */
namespace pdftron.PDF
{
	public class SVGConvertOptions : OptionsBase
	{
		public SVGConvertOptions()
			: base()
		{
		}

		public bool GetConvertLinks()
		{
			SDF.Obj value = mDict.FindObj("ConvertLinks");
			// As in RefreshOptions, only an absent key falls back to the default; there is no
			// IsNull check, so any entry that is present goes to GetBool, GetNumber or
			// GetAsPDFText.
			if (value != null)
			{
				return value.GetBool();
			}
			else
			{
				// ConvertLinks, HonorIccProfile and Inline default to true, so a caller must store
				// false explicitly to turn them off.
				return true;
			}
		}

		public SVGConvertOptions SetConvertLinks(bool value)
		{
			mDict.PutBool("ConvertLinks", value);
			return this;
		}

		public string GetDefaultFontFamily()
		{
			SDF.Obj value = mDict.FindObj("DefaultFontFamily");
			if (value != null)
			{
				// Font names are stored with PutText and read back as PDF text; when unset, both
				// font getters return an empty string.
				return value.GetAsPDFText();
			}
			else
			{
				return "";
			}
		}

		public SVGConvertOptions SetDefaultFontFamily(string value)
		{
			mDict.PutText("DefaultFontFamily", value);
			return this;
		}

		public string GetFallbackFontFamily()
		{
			SDF.Obj value = mDict.FindObj("FallbackFontFamily");
			if (value != null)
			{
				return value.GetAsPDFText();
			}
			else
			{
				return "";
			}
		}

		public SVGConvertOptions SetFallbackFontFamily(string value)
		{
			mDict.PutText("FallbackFontFamily", value);
			return this;
		}

		public double GetFallbackHeight()
		{
			SDF.Obj value = mDict.FindObj("FallbackHeight");
			if (value != null)
			{
				return value.GetNumber();
			}
			else
			{
				// Unset fallback and forced sizes all read as 0; the values are returned as
				// doubles with no rounding.
				return 0;
			}
		}

		public SVGConvertOptions SetFallbackHeight(double value)
		{
			mDict.PutNumber("FallbackHeight", value);
			return this;
		}

		public double GetFallbackWidth()
		{
			SDF.Obj value = mDict.FindObj("FallbackWidth");
			if (value != null)
			{
				return value.GetNumber();
			}
			else
			{
				return 0;
			}
		}

		public SVGConvertOptions SetFallbackWidth(double value)
		{
			mDict.PutNumber("FallbackWidth", value);
			return this;
		}

		public bool GetForceSRGB()
		{
			SDF.Obj value = mDict.FindObj("ForceSRGB");
			if (value != null)
			{
				return value.GetBool();
			}
			else
			{
				// ForceSRGB is the only boolean here that defaults to false.
				return false;
			}
		}

		public SVGConvertOptions SetForceSRGB(bool value)
		{
			mDict.PutBool("ForceSRGB", value);
			return this;
		}

		public double GetForcedHeight()
		{
			SDF.Obj value = mDict.FindObj("ForcedHeight");
			if (value != null)
			{
				return value.GetNumber();
			}
			else
			{
				return 0;
			}
		}

		public SVGConvertOptions SetForcedHeight(double value)
		{
			mDict.PutNumber("ForcedHeight", value);
			return this;
		}

		public double GetForcedWidth()
		{
			SDF.Obj value = mDict.FindObj("ForcedWidth");
			if (value != null)
			{
				return value.GetNumber();
			}
			else
			{
				return 0;
			}
		}

		public SVGConvertOptions SetForcedWidth(double value)
		{
			mDict.PutNumber("ForcedWidth", value);
			return this;
		}

		public bool GetHonorIccProfile()
		{
			SDF.Obj value = mDict.FindObj("HonorIccProfile");
			if (value != null)
			{
				return value.GetBool();
			}
			else
			{
				return true;
			}
		}

		public SVGConvertOptions SetHonorIccProfile(bool value)
		{
			mDict.PutBool("HonorIccProfile", value);
			return this;
		}

		public bool GetInline()
		{
			SDF.Obj value = mDict.FindObj("Inline");
			if (value != null)
			{
				return value.GetBool();
			}
			else
			{
				return true;
			}
		}

		public SVGConvertOptions SetInline(bool value)
		{
			mDict.PutBool("Inline", value);
			return this;
		}

		public string GetLang()
		{
			SDF.Obj value = mDict.FindObj("Lang");
			if (value != null)
			{
				// Lang is read as PDF text and defaults to an empty string when the key is absent.
				return value.GetAsPDFText();
			}
			else
			{
				return "";
			}
		}

		public SVGConvertOptions SetLang(string value)
		{
			mDict.PutText("Lang", value);
			return this;
		}
	}
}
