/*
 * Holds a description and an insert index for tagging in the dictionary inherited from
 * OptionsBase. Getters fall back to a default when the entry is missing or a null object, and
 * setters return this instance for chaining.
 */
namespace pdftron.PDF
{
	public class TaggingOptions : OptionsBase
	{
		public TaggingOptions() : base()
		{
		}

		public string GetDescription()
		{
			SDF.Obj value = mDict.FindObj("Description");
			if (value != null && !value.IsNull())
			{
				return value.GetAsPDFText();
			}
			else
			{
				return "";
			}
		}

		public TaggingOptions SetDescription(string value)
		{
			mDict.PutText("Description", value);
			return this;
		}

		public int GetInsertIndex()
		{
			SDF.Obj value = mDict.FindObj("InsertIndex");
			if (value != null && !value.IsNull())
			{
				// The stored number is cast to int; when no index is stored, the getter returns
				// -1.
				return (int) value.GetNumber();
			}
			else
			{
				return -1;
			}
		}

		public TaggingOptions SetInsertIndex(int value)
		{
			mDict.PutNumber("InsertIndex", value);
			return this;
		}
	}
}
