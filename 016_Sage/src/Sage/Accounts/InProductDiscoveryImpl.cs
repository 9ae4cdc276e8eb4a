/*
 * Builds an HTML image tag for one feature: the feature name becomes the alt text and the given
 * image name becomes the src. For example, feature "Reports" with "a.png" gives <img alt='Reports'
 * src='a.png' >.
 */
namespace Sage.Accounts
{
    internal struct InProductDiscoveryImpl
    {
        public class ImageBlockFormatter
        {
            private string featureName;

            public ImageBlockFormatter(string featureName)
            {
                this.featureName = featureName;
            }

            public string FormatContentImageBlock(string imageName)
            {
                string contentImageBlock = string.Empty;

                contentImageBlock = string.Format("<img alt='{0}' src='{1}' >", FeatureName, imageName);
                return contentImageBlock;
            }

            private string FeatureName
            {
                get { return featureName; }
                set { featureName = value; }
            }
        }
    }
}
