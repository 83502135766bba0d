/*
 * Holds the settings for an XFDF merge as two boolean entries in the dictionary inherited from
 * OptionsBase. Each getter looks up its key and returns false when the entry is missing or a null
 * object. Each setter writes the key and returns the same instance, so calls can be chained.
 */
namespace pdftron.PDF
{
	public class MergeXFDFOptions : OptionsBase
	{
		public MergeXFDFOptions()
			: base()
		{
		}

		public bool GetForce()
		{
			SDF.Obj value = mDict.FindObj("Force");
			if (value != null && !value.IsNull())
			{
				return value.GetBool();
			}
			else
			{
				return false; // default value
			}
		}

		public MergeXFDFOptions SetForce(bool value)
		{
			mDict.PutBool("Force", value);
			return this;
		}

		public bool GetUseNonStandardRotation()
		{
			SDF.Obj value = mDict.FindObj("UseNonStandardRotation");
			if (value != null && !value.IsNull())
			{
				return value.GetBool();
			}
			else
			{
				return false; // default value
			}
		}

		public MergeXFDFOptions SetUseNonStandardRotation(bool value)
		{
			mDict.PutBool("UseNonStandardRotation", value);
			return this;
		}
	}
}
