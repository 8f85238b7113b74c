/*
 * Gives typed access to the bitmaps embedded under the base name RSSReader.Properties.Resources.
 * Every bitmap property asks one shared ResourceManager for the entry stored under a key equal to
 * its own name, using Culture, and casts the result to Bitmap. While Culture is null, lookups
 * follow the current UI culture. A key with no entry yields null rather than an exception, while
 * an entry that is not a Bitmap makes the cast throw InvalidCastException.
 */
namespace RSSReader.Properties
{
    /// <summary>
    /// The images of RSSReader1 (Resources.resx; the files under Resources/ are blank placeholders).
    /// </summary>
    internal class Resources
    {
        /// <summary>
        /// Filled on the first read of ResourceManager and reused by every later lookup.
        /// </summary>
        private static global::System.Resources.ResourceManager resourceMan;
        /// <summary>
        /// Shared by all bitmap getters; null until Culture is set.
        /// </summary>
        private static global::System.Globalization.CultureInfo resourceCulture;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                // Only the first read builds the manager; every later read returns the same
                // object.
                if (resourceMan == null)
                {
                    // The base name must match the embedded resource name, namespace included, or
                    // lookups throw MissingManifestResourceException instead of finding images.
                    resourceMan = new global::System.Resources.ResourceManager("RSSReader.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            // No check is made; assigning null returns lookups to the current UI culture.
            set { resourceCulture = value; }
        }

        /// <summary>
        /// Keys are matched with case by default, so "Back" will not find an entry stored as
        /// "back".
        /// </summary>
        internal static global::System.Drawing.Bitmap Back
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("Back", resourceCulture))); }
        }

        /// <summary>
        /// Looked up under "Download" in whichever culture Culture currently names.
        /// </summary>
        internal static global::System.Drawing.Bitmap Download
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("Download", resourceCulture))); }
        }

        /// <summary>
        /// Reads the key "NA" exactly as written.
        /// </summary>
        internal static global::System.Drawing.Bitmap NA
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("NA", resourceCulture))); }
        }

        /// <summary>
        /// The trailing digit belongs to the key, so "Pay1" and "Pay" would be different entries.
        /// </summary>
        internal static global::System.Drawing.Bitmap Pay1
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("Pay1", resourceCulture))); }
        }

        /// <summary>
        /// Step_2 and the step2 property below use different keys, so they may return different
        /// images.
        /// </summary>
        internal static global::System.Drawing.Bitmap Step_2
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("Step_2", resourceCulture))); }
        }

        /// <summary>
        /// Likewise Step_3 and step3 are separate entries.
        /// </summary>
        internal static global::System.Drawing.Bitmap Step_3
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("Step_3", resourceCulture))); }
        }

        /// <summary>
        /// The key "ToStep3" is distinct from both Step_3 and step3.
        /// </summary>
        internal static global::System.Drawing.Bitmap ToStep3
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("ToStep3", resourceCulture))); }
        }

        /// <summary>
        /// Each corner getter fetches only its own key; the four do not share one image.
        /// </summary>
        internal static global::System.Drawing.Bitmap bottom_left
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("bottom_left", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap bottom_right
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("bottom_right", resourceCulture))); }
        }

        /// <summary>
        /// The key "btn" is a full key, not a prefix: entries such as btn_close are fetched by
        /// their own getters.
        /// </summary>
        internal static global::System.Drawing.Bitmap btn
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("btn", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap btn_back_center
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("btn_back_center", resourceCulture))); }
        }

        /// <summary>
        /// A separate entry from btn_back_center; reading one never loads the other.
        /// </summary>
        internal static global::System.Drawing.Bitmap btn_back_center_checked
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("btn_back_center_checked", resourceCulture))); }
        }

        /// <summary>
        /// Each access calls GetObject again; no bitmap is stored in a field of this class.
        /// </summary>
        internal static global::System.Drawing.Bitmap btn_close
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("btn_close", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap btn_collapse
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("btn_collapse", resourceCulture))); }
        }

        /// <summary>
        /// btn_expand and btn_collapse are fetched under their own keys, one call each.
        /// </summary>
        internal static global::System.Drawing.Bitmap btn_expand
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("btn_expand", resourceCulture))); }
        }

        /// <summary>
        /// The key ends in 1, matching the property name exactly.
        /// </summary>
        internal static global::System.Drawing.Bitmap btn_send_message1
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("btn_send_message1", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap cart_button
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("cart_button", resourceCulture))); }
        }

        /// <summary>
        /// A distinct key from cart_button; both are resolved through the same Culture.
        /// </summary>
        internal static global::System.Drawing.Bitmap cart_button_checked
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("cart_button_checked", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap close_modified
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("close_modified", resourceCulture))); }
        }

        /// <summary>
        /// collapse_modified and close_modified are looked up separately from btn_collapse and
        /// btn_close.
        /// </summary>
        internal static global::System.Drawing.Bitmap collapse_modified
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("collapse_modified", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap documents_bcground
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("documents_bcground", resourceCulture))); }
        }

        /// <summary>
        /// documents_bcground1 and documents_bcground are two keys and may hold different images.
        /// </summary>
        internal static global::System.Drawing.Bitmap documents_bcground1
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("documents_bcground1", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap documents_folder
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("documents_folder", resourceCulture))); }
        }

        /// <summary>
        /// Resolved like every other image here: shared manager, current Culture, cast to Bitmap.
        /// </summary>
        internal static global::System.Drawing.Bitmap eagle_background
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("eagle_background", resourceCulture))); }
        }

        /// <summary>
        /// The key is favourite_button1, while the next getter uses favourite_button_checked
        /// without the digit.
        /// </summary>
        internal static global::System.Drawing.Bitmap favourite_button1
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("favourite_button1", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap favourite_button_checked
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("favourite_button_checked", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap font_minus_button
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("font_minus_button", resourceCulture))); }
        }

        /// <summary>
        /// font_minus_button and font_plus_button are fetched independently under their own keys.
        /// </summary>
        internal static global::System.Drawing.Bitmap font_plus_button
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("font_plus_button", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap last_updated_background
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("last_updated_background", resourceCulture))); }
        }

        /// <summary>
        /// The key keeps the spelling bcground exactly; a key spelled any other way would not
        /// match.
        /// </summary>
        internal static global::System.Drawing.Bitmap main_bcground
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("main_bcground", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap redaction_button
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("redaction_button", resourceCulture))); }
        }

        /// <summary>
        /// redaction_button3 is its own key beside redaction_button and redaction_button_checked.
        /// </summary>
        internal static global::System.Drawing.Bitmap redaction_button3
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("redaction_button3", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap redaction_button_checked
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("redaction_button_checked", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap step2
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("step2", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap step3
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("step3", resourceCulture))); }
        }

        /// <summary>
        /// The key "title" is looked up in lower case; a differently cased entry would return null.
        /// </summary>
        internal static global::System.Drawing.Bitmap title
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("title", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap top_left
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("top_left", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap top_right
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("top_right", resourceCulture))); }
        }

        /// <summary>
        /// top_right1 and top_right are separate keys under the same base name.
        /// </summary>
        internal static global::System.Drawing.Bitmap top_right1
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("top_right1", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap update_button
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("update_button", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap upper_act_background
        {
            // upper_act_background and upper_background differ in key only; each getter reads its
            // own.
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("upper_act_background", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap upper_background
        {
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("upper_background", resourceCulture))); }
        }

        internal static global::System.Drawing.Bitmap zoom
        {
            // A missing "zoom" entry yields a null Bitmap, so callers must handle null.
            get { return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("zoom", resourceCulture))); }
        }
    }
}
