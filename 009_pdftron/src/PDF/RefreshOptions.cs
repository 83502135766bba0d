/*
 * Holds four boolean settings for a refresh call in the dictionary inherited from OptionsBase.
 * Each setter writes its key and returns this instance for chaining. Each getter returns the
 * stored value or a default: true for DrawBackgroundOnly and RefreshExisting, false for the other
 * two.
 */
namespace pdftron.PDF
{
	public class RefreshOptions : OptionsBase
	{
		public RefreshOptions()
			: base()
		{
		}

		public bool GetDrawBackgroundOnly()
		{
			SDF.Obj value = mDict.FindObj("DrawBackgroundOnly");
			// Only a missing key selects the default here; unlike MergeXFDFOptions, there is no
			// IsNull check, so any entry that is present is passed to GetBool.
			if (value != null)
			{
				return value.GetBool();
			}
			else
			{
				return true;
			}
		}

		public RefreshOptions SetDrawBackgroundOnly(bool value)
		{
			mDict.PutBool("DrawBackgroundOnly", value);
			return this;
		}

		public bool GetRefreshExisting()
		{
			SDF.Obj value = mDict.FindObj("RefreshExisting");
			if (value != null)
			{
				return value.GetBool();
			}
			else
			{
				return true;
			}
		}

		public RefreshOptions SetRefreshExisting(bool value)
		{
			mDict.PutBool("RefreshExisting", value);
			return this;
		}

		public bool GetUseNonStandardRotation()
		{
			SDF.Obj value = mDict.FindObj("UseNonStandardRotation");
			if (value != null)
			{
				return value.GetBool();
			}
			else
			{
				return false;
			}
		}

		public RefreshOptions SetUseNonStandardRotation(bool value)
		{
			mDict.PutBool("UseNonStandardRotation", value);
			return this;
		}

        public bool GetUseRoundedCorners()
        {
            SDF.Obj value = mDict.FindObj("UseRoundedCorners");
            if (value != null)
            {
                return value.GetBool();
            }
            else
            {
                return false;
            }
        }

        public RefreshOptions SetUseRoundedCorners(bool value)
        {
            mDict.PutBool("UseRoundedCorners", value);
            return this;
        }
    }
}
