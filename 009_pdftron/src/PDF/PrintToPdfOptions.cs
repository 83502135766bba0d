/*
 * Holds page size, orientation and margin settings for printing to PDF in the dictionary inherited
 * from OptionsBase. Keys are lowercase and hyphenated, so each getter and its setter must spell
 * the key identically. Getters return the stored value, or a default when the entry is missing or
 * a null object. Setters overwrite the entry and return this instance so calls can be chained.
 */
namespace pdftron.PDF
{
	public class PrintToPdfOptions : OptionsBase
	{
		public PrintToPdfOptions()
			: base()
		{
		}

		public double GetHorizontalPageMargin()
		{
			SDF.Obj value = mDict.FindObj("horizontal-page-margin");
			if (value != null && !value.IsNull())
			{
				// Unlike the integer getters in the sibling option classes, this returns the
				// stored double as is, with no rounding.
				return value.GetNumber();
			}
			else
			{
				// Both margins default to 18, while unset page width and height read as 0.
				return 18; // default value
			}
		}

		public PrintToPdfOptions SetHorizontalPageMargin(double value)
		{
			mDict.PutNumber("horizontal-page-margin", value);
			return this;
		}

		public double GetPageHeight()
		{
			SDF.Obj value = mDict.FindObj("page-height");
			if (value != null && !value.IsNull())
			{
				return value.GetNumber();
			}
			else
			{
				return 0; // default value
			}
		}

		public PrintToPdfOptions SetPageHeight(double value)
		{
			mDict.PutNumber("page-height", value);
			return this;
		}

		public string GetPageOrientation()
		{
			SDF.Obj value = mDict.FindObj("page-orientation");
			if (value != null && !value.IsNull())
			{
				return value.GetAsPDFText();
			}
			else
			{
				// Orientation is free text; nothing here checks that the value is one of a fixed
				// set.
				return ""; // default value
			}
		}

		public PrintToPdfOptions SetPageOrientation(string value)
		{
			mDict.PutText("page-orientation", value);
			return this;
		}

		public double GetPageWidth()
		{
			SDF.Obj value = mDict.FindObj("page-width");
			if (value != null && !value.IsNull())
			{
				return value.GetNumber();
			}
			else
			{
				return 0; // default value
			}
		}

		public PrintToPdfOptions SetPageWidth(double value)
		{
			mDict.PutNumber("page-width", value);
			return this;
		}

		public double GetVerticalPageMargin()
		{
			SDF.Obj value = mDict.FindObj("vertical-page-margin");
			if (value != null && !value.IsNull())
			{
				return value.GetNumber();
			}
			else
			{
				return 18; // default value
			}
		}

		public PrintToPdfOptions SetVerticalPageMargin(double value)
		{
			mDict.PutNumber("vertical-page-margin", value);
			return this;
		}
	}
}
