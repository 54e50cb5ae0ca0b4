// Stand-in for the ASCOM Platform's exceptions (namespace ASCOM): the ones the drivers throw, with the constructors they call.
using System;

namespace ASCOM
{
    /// <summary>
    /// In the ASCOM Platform these exceptions derive from DriverException and carry an error
    /// number; here each derives straight from Exception, so catching DriverException misses them.
    /// </summary>
    public class PropertyNotImplementedException : Exception
    {
        public PropertyNotImplementedException(string message) : base(message) { }
    }

    public class MethodNotImplementedException : Exception
    {
        public MethodNotImplementedException(string method) : base(method + " is not implemented in this driver.") { }
    }

    public class ActionNotImplementedException : Exception
    {
        public ActionNotImplementedException(string message) : base(message) { }
    }

    public class NotConnectedException : Exception
    {
        public NotConnectedException(string message) : base(message) { }
    }

    public class InvalidOperationException : Exception
    {
        public InvalidOperationException() : base("The operation is not valid in the current state.") { }
        public InvalidOperationException(string message) : base(message) { }
    }

    public class InvalidValueException : Exception
    {
        public InvalidValueException() : base("The value is invalid.") { }
        public InvalidValueException(string message) : base(message) { }
        public InvalidValueException(string propertyOrMethod, string value, string range)
            : base(propertyOrMethod + " - '" + value + "' is an invalid value. The valid range is: " + range + ".") { }
    }
}
