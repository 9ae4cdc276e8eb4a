namespace LanreMex.Licensing
{
    /// <summary>
    /// Represents a licensing error.
    /// </summary>
    public class LicensingError
    {
        /// <summary>
        /// Initializes a new instance of the LicensingError class.
        /// </summary>
        public LicensingError(long code, string description, string name)
        {
            // Holds one error reported by the licensing service so it can be logged.
            this.Code = code;
            this.Description = description;
            this.Name = name;
        }

        /// <summary>
        /// Code of the error.
        /// </summary>
        public long Code { get; set; }

        /// <summary>
        /// Description of the error.
        /// </summary>
        public string Description { get; set; }
        
        /// <summary>
        /// Brief identifier of error type.
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// String representation of the licensing error.
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            // Gives one line per error in the log, such as "Code: 12, Name: X, Description: Y".
            return string.Format("Code: {0}, Name: {1}, Description: {2}", this.Code, this.Name, this.Description);
        }
    }
}
