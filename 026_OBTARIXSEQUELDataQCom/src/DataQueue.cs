/*
 * Writes messages to, and checks for, AS400 data queues through the cwbx COM library. Each public
 * method puts a new AS400System into the shared oAS400 field and connects with host, user ID and
 * password taken from connectInfo[0], [1] and [2]. It then works on the named queue and
 * disconnects in a finally block. Because every call replaces oAS400, calls on one instance must
 * not overlap. The write methods report their result as a string: empty on success, otherwise a
 * message.
 */
using System;
using System.Diagnostics;

using SEQUEL.Common.Utilities;

namespace OBTARIX.SEQUEL.DataQCom
{
	public class DataQueue
	{
		/// <summary>
		/// Converts between .NET strings and host byte arrays, for both the message text and the
		/// queue key, and is shared by all methods.
		/// </summary>
		cwbx.StringConverter stringCvtr = new cwbx.StringConverterClass();
		private cwbx.AS400System oAS400;

		private bool readDataQ()
		{
			cwbx.DataQueue dq = new cwbx.DataQueueClass();
			string sDataQMessage = string.Empty;
			int wait = -1;
			object valueOut = null;

			try
			{
				dq.LibraryName = "key.v_DataQLib";
				dq.QueueName = "key.v_DataQName";
				dq.system = oAS400;

				if (dq.Exists)
				{
					//Read dq; wait until message available.
					stringCvtr.FromBytes(dq.Read(wait, out valueOut));

				}
			}
			catch (Exception e)
			{
				Debug.Assert(true, "Problem opening Data Queue: " + e.Message);
			}
			return true;

		}

		public bool doesDataQueueExist(string qName, string qLib, string[] connectInfo, string errMsg)
		{
			cwbx.DataQueue dq = new cwbx.DataQueueClass();

			oAS400 = new cwbx.AS400SystemClass();
			// connectInfo is read here outside the try, so an array with fewer than three elements
			// throws to the caller, and the result of connectToHost is not checked.
			connectToHost(connectInfo[0], connectInfo[1], connectInfo[2]);
			try
			{
				dq.LibraryName = qLib;
				dq.QueueName = qName;
				dq.system = oAS400;

				if (dq.Exists)
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			catch (Exception e)
			{
				errMsg = e.Message;
				return false;
			}
			finally
			{
				disconnectFromHost();
			}
		}
		public string writeKeyedDataQueue(string qName, string qLib, string[] connectInfo, string dq_UniqueID, string dataQMessage)
		{
			try
			{
				Utility.DebugPrint("OBTARIX.SEQUEL.DataQCom.DataQueue: Start of writeKeyedDataQueue()", true);
				cwbx.KeyedDataQueue dqKeyed = new cwbx.KeyedDataQueueClass();

				oAS400 = new cwbx.AS400SystemClass();

				// With && short-circuiting, connectToHost runs only when isConnected reports
				// false, and a failed connect returns "No Connection".
				if (!isConnected() && !connectToHost(connectInfo[0], connectInfo[1], connectInfo[2]))
				{
					Utility.DebugPrint("DataQueue.writeKeyedDataQueue() Error: No connection to host", true);
					return "No Connection";
				}

				dqKeyed.LibraryName = qLib;
				dqKeyed.QueueName = qName;
				dqKeyed.system = oAS400;

				if (dqKeyed.Exists)
				{
					//Write to DQ
					dqKeyed.Write(stringCvtr.ToBytes(dataQMessage), stringCvtr.ToBytes(dq_UniqueID), true);
					Utility.DebugPrint("DataQueue.writeKeyedDataQueue() Write to DataQ completed: " + dataQMessage + " Unique ID: "+ dq_UniqueID, true);

					// An empty string signals success, so callers can tell failure by any
					// non-empty text.
					return string.Empty;
				}
				Utility.DebugPrint("DataQueue.writeKeyedDataQueue() Error: DataQ does not exist", true);
				return "DataQ does not exist";
			}
			catch (Exception e)
			{
				Utility.DebugPrint("DataQueue.writeKeyedDataQueue() Error: " + e.Message, true);
				return e.Message;
			}
			finally
			{
				// The finally block runs after every return, including the early ones, and
				// disconnectFromHost does nothing when no link was made.
				disconnectFromHost();
			}
		}

		public string writeDataQueue(string qName, string qLib, string[] connectInfo, string dataQMessage)
		{
			cwbx.DataQueue dq = new cwbx.DataQueueClass();
			oAS400 = new cwbx.AS400SystemClass();

			try
			{
				if (!isConnected() && ! connectToHost(connectInfo[0], connectInfo[1], connectInfo[2]))
				{
					return "No Connection";
				}
				dq.LibraryName = qLib;
				dq.QueueName = qName;
				dq.system = oAS400;

				if (dq.Exists)
				{
					dq.Write(stringCvtr.ToBytes(dataQMessage), true);
					return string.Empty;
				}
				else
				{
					return "DataQ does not exist";
				}
			}
			catch (Exception e)
			{
				return e.Message;
			}
			finally
			{
				disconnectFromHost();
			}
		}

		private bool connectToHost(string host, string userID, string userPassword)
		{
			try
			{
				// The host and credentials are set before Connect, which opens only the data queue
				// service.
				oAS400.Define(host);
				oAS400.UserID = userID;
				oAS400.Password = userPassword;
				

				if (isConnected())
				{
					return true;
				}
				oAS400.Connect(cwbx.cwbcoServiceEnum.cwbcoServiceDataQueues);
			}
			catch (Exception)
			{
				// Any exception from Define, the credentials or Connect becomes false, so callers
				// see only "No Connection".
				return false;
			}

			return true;
		}
		// Each call defines its own AS400System, so its connection ends with the call.
		private void disconnectFromHost()
		{
			if (isConnected())
			{
				// cwbcoServiceAll closes every service on this system object, not only data
				// queues.
				oAS400.Disconnect(cwbx.cwbcoServiceEnum.cwbcoServiceAll);
			}
		}
		private bool isConnected()
		{
			try
			{
				// Any exception, such as one from an undefined or null system object, is reported
				// as not connected.
				return System.Convert.ToBoolean(oAS400.IsConnected(cwbx.cwbcoServiceEnum.cwbcoServiceAny));
			}
			catch (Exception)
			{
				return false;
			}
		}
	}
}
