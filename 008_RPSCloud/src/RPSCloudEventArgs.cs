// The completion arguments named by the delegates in RPSCloud.cs (a fragment of a generated SOAP
// proxy whose client is not in the code); nothing raises them.
using System;
using System.ComponentModel;

public class CloseSessionCompletedEventArgs : AsyncCompletedEventArgs
{
	public CloseSessionCompletedEventArgs(Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
	{
	}
}

public class EchoCompletedEventArgs : AsyncCompletedEventArgs
{
	public EchoCompletedEventArgs(Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
	{
	}
}

public class OpenSessionCompletedEventArgs : AsyncCompletedEventArgs
{
	public OpenSessionCompletedEventArgs(Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
	{
	}
}

public class SendCommandCompletedEventArgs : AsyncCompletedEventArgs
{
	public SendCommandCompletedEventArgs(Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
	{
	}
}
