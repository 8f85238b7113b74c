namespace RSSReader
{
    public class RSSData
    {
        /// <summary>
        /// Members start at 1, so a default-initialized RssResult holds 0, which matches none of
        /// the three named values.
        /// </summary>
        public enum RssResult
        {
            Success = 1,
            Failed = 2,
            TimedOut = 3
        }

        /// <summary>
        /// Numbering starts at 1, so a zero value stands for no named group.
        /// </summary>
        public enum DocumentGroup
        {
            FederalLaws = 1,
            GovernmentRegulations = 2,
            MinistriesOrders = 3,
            MinistriesLetters = 4,
            JudicialDecisions = 5,
            InfoLetters = 6,
            RedactionMessages = 7,
        }

        /// <summary>
        /// Holds seven entries, one per DocumentGroup member and in the same order, so a group's
        /// text sits at its enum value minus one.
        /// </summary>
        public static string[] groupsFromRss =
        {
            "Федеральные законы. Указы",
            "Постановления правительства",
            "Приказы министерств",
            "Письма министерств",
            "Судебные решения",
            "Информационные письма",
            "Сообщения от редакции"
        };

        /// <summary>
        /// Pairs a display name with an image file path; both fields are public and can be changed
        /// after construction.
        /// </summary>
        public class Ministry
        {
            public string Name;
            public string PathToImage;

            public Ministry(string name, string pathToImage)
            {
                Name = name;
                PathToImage = pathToImage;
            }
        }

        /// <summary>
        /// Holds twelve entries, and two of them share the image path "33131.gif", so the image
        /// path cannot tell those two entries apart.
        /// </summary>
        public static Ministry[] Ministries =
        {
            new Ministry("Правительства РФ",
                "33123.png"),
            new Ministry("Министерства финансов РФ",
                "33125.gif"),
            new Ministry("Пенсионного фонда РФ",
                "33131.gif"),
            new Ministry("Федерального казначейства, Пенсионного фонда РФ",
                "33131.gif"),
            new Ministry("Центрального банка РФ",
                "33136.gif"),
            new Ministry("Федеральной налоговой службы",
                "33143.gif"),
            new Ministry("Федеральной службы по экологическому, технологическому и атомному надзору",
                "33147.gif"),
            new Ministry("Министерства промышленности и торговли РФ",
                "55076.gif"),
            new Ministry("Министерства здравоохранения и социального развития РФ",
                "33146.gif"),
            new Ministry("Федеральной службы по труду и занятости",
                "33144.gif"),
            new Ministry("Высшего Арбитражного Суда РФ",
                "33138.gif"),
            new Ministry("Фонда социального страхования РФ",
                "33124.gif")
        };
    }
}
