/*
 * Builds the option set for PDF/A processing on the dictionary inherited from OptionsBase:
 * conformance level, resolution, reference-object limit, password and two boolean switches. Each
 * getter looks up a key and falls back to a built-in default when the entry is missing or a null
 * object. Each setter overwrites that key and returns this instance for chaining. Getter and
 * setter pairs must use the same key string; some keys differ from the method names, such as "Dpi"
 * and "Flatten".
 */
namespace pdftron.PDF.PDFA
{
	public class PDFAOptions : OptionsBase
	{
		public PDFAOptions(PDFACompliance.Conformance value)
			: base()
		{
			// Because the constructor always stores a level, the e_Level1B fallback in
			// GetConformance is reached only if the entry is later missing or null.
			mDict.PutNumber("Conformance", (int)value); // Conformance is a required option
		}

		public PDFACompliance.Conformance GetConformance()
		{
			SDF.Obj value = mDict.FindObj("Conformance");
			if (value != null && !value.IsNull())
			{
                    // The stored number is cast to int first, dropping any fraction, and then cast
                    // to the enum, so the enum's integer values must match what SetConformance
                    // wrote.
                    return (PDFACompliance.Conformance) ((int) value.GetNumber());
			}
			else
			{
				return PDFACompliance.Conformance.e_Level1B; // default value
			}
		}

		public PDFAOptions SetConformance(PDFACompliance.Conformance value)
		{
			mDict.PutNumber("Conformance", (int)value);
			return this;
		}

		public int GetDPI()
		{
			SDF.Obj value = mDict.FindObj("Dpi");
			if (value != null && !value.IsNull())
			{
                    // Casting to int drops any fraction of a stored number, so 299.7 reads back as
                    // 299.
                    return (int) value.GetNumber();
			}
			else
			{
				return 300; // default value
			}
		}

		public PDFAOptions SetDPI(int value)
		{
			mDict.PutNumber("Dpi", value);
			return this;
		}

		public bool GetFirstStop()
		{
			SDF.Obj value = mDict.FindObj("FirstStop");
			if (value != null && !value.IsNull())
			{
				return value.GetBool();
			}
			else
			{
				return false;
			}
		}

		public PDFAOptions SetFirstStop(bool value)
		{
			mDict.PutBool("FirstStop", value);
			return this;
		}

		public bool GetFlattenTransparency()
		{
			// The key is "Flatten", not the method name; SetFlattenTransparency writes the same
			// key.
			SDF.Obj value = mDict.FindObj("Flatten");
			if (value != null && !value.IsNull())
			{
				return value.GetBool();
			}
			else
			{
				return false;
			}
		}

		public PDFAOptions SetFlattenTransparency(bool value)
		{
			mDict.PutBool("Flatten", value);
			return this;
		}

		public int GetMaxRefObjs()
		{
			SDF.Obj value = mDict.FindObj("MaxRefObjs");
			if (value != null && !value.IsNull())
			{
                    return (int) value.GetNumber();
			}
			else
			{
				return 10; // default value
			}
		}

		public PDFAOptions SetMaxRefObjs(int value)
		{
			mDict.PutNumber("MaxRefObjs", value);
			return this;
		}

		public string GetPassword()
		{
			SDF.Obj value = mDict.FindObj("Password");
			if (value != null && !value.IsNull())
			{
				// The password is stored through PutText and read back as PDF text; when none is
				// set, the getter returns an empty string.
				return value.GetAsPDFText();
			}
			else
			{
				return ""; // default value
			}
		}

		public PDFAOptions SetPassword(string value)
		{
			mDict.PutText("Password", value);
			return this;
		}
	}
}
