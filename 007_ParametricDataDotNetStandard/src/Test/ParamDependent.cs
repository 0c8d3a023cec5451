namespace ParametricDataDotNetStandard.Test
{
    class ParamDependent
    {
        public string Name { get; set; }

        //If this is true it means that the user has applied the configureing of this dependetn parameter
        public bool Applied { get; set; }


        //Api parameter environment
        public ApiParameter APIParameter { get; set; }

        /// <summary>
        /// Without a name argument, Name falls back to "Unnamed Parameter" so it is never null
        /// after default construction.
        /// </summary>
        public ParamDependent()
        {
            Name = "Unnamed Parameter";
        }

        public ParamDependent(string name)
        {
            // Name is stored as given, so null or empty stays.
            Name = name;
        }
    }
}
