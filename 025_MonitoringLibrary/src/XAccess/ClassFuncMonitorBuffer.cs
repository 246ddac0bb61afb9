/*
 * Captures measurement samples in a trigger-aware circular buffer. When an alarm trigger
 * completes, it turns the buffered samples into a logging record, saves it as JSON and announces
 * it over IPC. AddBuffer feeds samples in, TriggerBuffer passes alarms to the buffer, and the
 * buffer's completion event puts its payload onto AlarmQueue. A background task started by
 * StartWatchAlarm takes each payload, builds a Logging object with per-channel statistics, writes
 * it to a new GUID folder under the data root and sends one CommonHeader describing the alarms.
 * StartWatchAlarm must run before alarms are triggered, because only it attaches the queueing
 * handler; StopWatchAlarm cancels the task.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using Brilavel.SmartSite.MainObject;
using BRILAVEL.GENNECT.One.Common.IpcCommunication.Dispatchers;
using BRILAVEL.GENNECT.One.Common.IpcCommunication.Guids;
using BRILAVEL.GENNECT.One.Common.IpcCommunication.Messages;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using MonitoringLibrary.Extensions;

namespace MonitoringLibrary.XAccess {
	public class ClassFuncMonitorBuffer {
		/// <summary>
		/// The consumer loop reads this field on each pass instead of capturing it, so it always
		/// checks whichever source was created last.
		/// </summary>
		CancellationTokenSource mCancelToken;
		string mDataRootDir;
		string mAppName;
		Dispatcher mDispatcher;
		IpcGuidDispatcher mDispatcherGuid;

		/// <summary>
		/// Sampling interval copied into each saved Logging; it stays at one second (0 h, 0 m, 1 s)
		/// until StartWatchAlarm replaces it.
		/// </summary>
		public Logging.LInterval Interval { get; private set; }
		public BlockingCollection<TriggerCircularBuffer<LoggingMedium>.TriggerNotifyEventArgs> AlarmQueue { get; private set; }
		public TriggerCircularBuffer<LoggingMedium> MonitorCircularBuffer { get; private set; }

		public ClassFuncMonitorBuffer(string dataRootDir, string appName, Dispatcher dispatcher, IpcGuidDispatcher dispatcherGuid) {
			this.Interval = new Logging.LInterval {
				Hh = "0",
				Mm = "0",
				Ss = "1",
			};
			this.mCancelToken = new CancellationTokenSource();
			this.mDataRootDir = dataRootDir;
			this.mAppName = appName;
			this.mDispatcher = dispatcher;
			this.mDispatcherGuid = dispatcherGuid;
			// Holds at most 100 pending trigger payloads; once full, Add in the event handler
			// blocks the thread raising the event until the consumer takes one.
			this.AlarmQueue = new BlockingCollection<TriggerCircularBuffer<LoggingMedium>.TriggerNotifyEventArgs>(100);
			// Initial buffer so AddBuffer works before StartWatchAlarm; this class attaches no
			// handler to it, so its triggers are not queued.
			this.MonitorCircularBuffer = new TriggerCircularBuffer<LoggingMedium>(8, 0, true);
		}

		public void StartWatchAlarm(Logging.LInterval interval, int capacity, int countNotify) {
			this.Interval = interval;
			// A new buffer replaces the old one, so samples collected before this call are not
			// carried over.
			this.MonitorCircularBuffer = new TriggerCircularBuffer<LoggingMedium>(capacity, countNotify, true);
			this.MonitorCircularBuffer.NotifyTriggerEventCompleted -= MonitorCircularBuffer_NotifyTriggerEventCompleted;
			this.MonitorCircularBuffer.NotifyTriggerEventCompleted += MonitorCircularBuffer_NotifyTriggerEventCompleted;
			this.mCancelToken = new CancellationTokenSource();
			// Single consumer: Take blocks until a payload arrives or the token is cancelled,
			// which throws OperationCanceledException and ends the loop at the next condition
			// check.
			Task.Factory.StartNew(() => {
				while (!this.mCancelToken.IsCancellationRequested) {
					try {
						TriggerCircularBuffer<LoggingMedium>.TriggerNotifyEventArgs args = this.AlarmQueue.Take(this.mCancelToken.Token);
						ClassAlarmData[] alarms = args.EventProperty as ClassAlarmData[];
						List<LoggingMedium> buffer = args.DataBuffer;
						// Payloads with no alarms or no samples are dropped without saving; an
						// EventProperty that is not a ClassAlarmData array also gives null here.
						if (alarms == null || (buffer == null || alarms.Count() == 0 || buffer.Count == 0))
							continue;
						Logging logging = this.CreateLoggingData(buffer);
						string uuid = string.Empty;
						// Headers are built and sent only after SaveLogging reports success, so no
						// notification goes out for a record whose write threw.
						if (this.SaveLogging(logging, out uuid)) {
							List<CommonHeader> commonHeaders = this.CreateCommonHeaders(uuid, alarms);
							this.NotifyLoggingDataCompleted(commonHeaders);
						}
					} catch (OperationCanceledException) {
					} catch (Exception) {
					}
				}
			}, this.mCancelToken.Token);
		}

		/// <summary>
		/// Cancelling ends the consumer, and unhooking the handler stops the current buffer from
		/// queuing more payloads.
		/// </summary>
		public void StopWatchAlarm() {
			this.mCancelToken.Cancel();
			this.MonitorCircularBuffer.NotifyTriggerEventCompleted -= MonitorCircularBuffer_NotifyTriggerEventCompleted;
		}

		public void TriggerBuffer(ClassAlarmData[] alarms) {
			this.MonitorCircularBuffer.Trigger(alarms);
		}

		/// <summary>
		/// Wraps one measurement in a LoggingMedium and puts it under the buffer's SyncRoot lock,
		/// so Put calls from different threads run one at a time.
		/// </summary>
		public void AddBuffer(BRILAVEL.GENNECT.Communication.QmeasCompletedEventArgs args, CommonUtility.TimeResolutionAbs timeResolution) {
			LoggingMedium medium = new LoggingMedium(timeResolution, args);
			lock (this.MonitorCircularBuffer.SyncRoot) {
				this.MonitorCircularBuffer.Put(medium);
			}
		}

		/// <summary>
		/// Runs on whatever thread raises the buffer event and only queues, leaving file and IPC
		/// work to the consumer task.
		/// </summary>
		void MonitorCircularBuffer_NotifyTriggerEventCompleted(object sender, TriggerCircularBuffer<LoggingMedium>.TriggerNotifyEventArgs args) {
			this.AlarmQueue.Add(args);
		}

		/// <summary>
		/// Start and Stop come from the first and last sample, and each sample becomes an LList row
		/// with its channel values. Running statistics per ChannelIdName are kept in
		/// channelStatistics and flattened into parallel lists at the end.
		/// </summary>
		Logging CreateLoggingData(List<LoggingMedium> mediums) {
			Logging logging = new Logging();
			logging.ChannelDisplayName = new List<string>();
			logging.ChannelIdName = new List<string>();
			logging.ChannelName = new List<string>();
			logging.ChannelVisibility = new List<bool>();
			logging.Color = new List<string>();
			logging.Comment = new List<string>();
			logging.Interval = this.Interval;
			logging.Instruments = new List<string>();
			logging.Start = new Logging.LDateTime();
			logging.Stop = new Logging.LDateTime();
			logging.Statistics = new List<Logging.LStatistic>();
			logging.Statistics.Add(new Logging.LStatistic());
			logging.Statistics[0].ChannelList = new List<Logging.LStatistic.LSChannel>();
			logging.ListList = new List<Logging.LList>();

			// Per channel: descriptive fields plus a nested Statistics dictionary holding count,
			// sum and average, and for both max and min the numeric value, the original text and
			// the time.
			Dictionary<string, Dictionary<string, object>> channelStatistics = new Dictionary<string, Dictionary<string, object>>();
			for (int i = 0; i < mediums.Count; i++) {
				LoggingMedium medium = mediums[i];
				if (i == 0) {
					logging.Start.Date = medium.LoggingMediumData.Date;
					logging.Start.Time = medium.LoggingMediumData.Time;
				}
				if (i == mediums.Count - 1) {
					logging.Stop.Date = medium.LoggingMediumData.Date;
					logging.Stop.Time = medium.LoggingMediumData.Time;
				}

				logging.ListList.Add(new Logging.LList {
					Date = medium.LoggingMediumData.Date,
					Time = medium.LoggingMediumData.Time,
					ChannelList = medium.LoggingMediumData.ChannelList
				});

				// Creating a manager here rewinds the shared color index for each sample; a
				// channel takes a color only when it is first seen.
				ThisConstManager.DefaultColorManager defaultColor = new ThisConstManager.DefaultColorManager();
				for (int ch = 0; ch < medium.LoggingMediumData.ChannelList.Count; ch++) {
					Logging.LList.LLChannel channel = medium.LoggingMediumData.ChannelList[ch];
					if (channel == null)
						continue;

					// Only the first occurrence of a ChannelIdName creates an entry, so display
					// name, unit and color come from the sample where that channel first appears.
					if (i == 0 || !channelStatistics.ContainsKey(channel.ChannelIdName)) {
						if (!channelStatistics.ContainsKey(channel.ChannelIdName)) {
							channelStatistics[channel.ChannelIdName] = new Dictionary<string, object> {
								{ "Instrument",         string.Format("{0}#{1}", channel.Model, channel.Serial) },
								{ "ChannelDisplayName", channel.ChannelDisplayName },
								{ "ChannelName",        channel.ChannelName },
								{ "Color",              defaultColor.GetDefaultColor() },
								{ "ChannelVisibility",  true },
								{ "Statistics", new Dictionary<string, object> {
									{ "NumericCount",   0 },
									{ "SumDouble",      0.0 },
									{ "AveDouble",      0.0 },
									{ "MaxDouble",      double.MinValue },
									{ "MaxStr",         string.Empty },
									{ "MaxDateTime",    default(DateTime) },
									{ "MinDouble",      double.MaxValue },
									{ "MinStr",         string.Empty },
									{ "MinDateTime",    default(DateTime) },
								} },
								{ "Unit",               channel.Unit },
								{ "Si",                 channel.Si },
							};
						}
					}

					double chValue = double.NaN;
					Dictionary<string, object> statistics = channelStatistics[channel.ChannelIdName]["Statistics"] as Dictionary<string, object>;
					// Example for one channel with values 1.5, +OVER and 0.5 in that order: count
					// 2, sum 2.0, average 1.0. MaxStr becomes 1.5, then +OVER with that sample's
					// time, and 0.5 does not reach MaxDouble 1.5, so MaxStr stays +OVER. MinStr
					// ends as 0.5. Text that neither parses nor starts with an OVER marker leaves
					// the statistics untouched.
					if (double.TryParse(channel.Value, NumberStyles.Float, CultureInfo.InvariantCulture, out chValue)) {
						statistics["NumericCount"] = (int)statistics["NumericCount"] + 1;
						statistics["SumDouble"] = (double)statistics["SumDouble"] + chValue;
						statistics["AveDouble"] = (double)statistics["SumDouble"] / (int)statistics["NumericCount"];
						// Max uses >=, so a tie moves the max time to the later sample, while min
						// uses strict < and keeps the earlier one; sample date and time are parsed
						// with the current culture.
						if (!channel.Value.ToUpper().StartsWith("+OVER") && !channel.Value.ToUpper().StartsWith("OVER") && chValue >= (double)statistics["MaxDouble"]) {
							statistics["MaxDouble"] = chValue;
							statistics["MaxStr"] = channel.Value;
							statistics["MaxDateTime"] = DateTime.Parse(string.Format("{0} {1}", medium.LoggingMediumData.Date, medium.LoggingMediumData.Time));
						}
						if (!channel.Value.ToUpper().StartsWith("-OVER") && chValue < (double)statistics["MinDouble"]) {
							statistics["MinDouble"] = chValue;
							statistics["MinStr"] = channel.Value;
							statistics["MinDateTime"] = DateTime.Parse(string.Format("{0} {1}", medium.LoggingMediumData.Date, medium.LoggingMediumData.Time));
						}
                    } else if (channel.Value.ToUpper().StartsWith("+OVER") || channel.Value.ToUpper().StartsWith("OVER")) {
						statistics["MaxStr"] = "+OVER";
						statistics["MaxDateTime"] = DateTime.Parse(string.Format("{0} {1}", medium.LoggingMediumData.Date, medium.LoggingMediumData.Time));
					} else if (channel.Value.ToUpper().StartsWith("-OVER")) {
						statistics["MinStr"] = "-OVER";
						statistics["MinDateTime"] = DateTime.Parse(string.Format("{0} {1}", medium.LoggingMediumData.Date, medium.LoggingMediumData.Time));
					}
				}
			}

			// Every list below enumerates the same unmodified dictionary, so index n in each
			// refers to the same channel.
			logging.Instruments.AddRange(channelStatistics.Select(p => p.Value["Instrument"] as string));
			logging.ChannelIdName.AddRange(channelStatistics.Keys.ToList());
			logging.ChannelDisplayName.AddRange(channelStatistics.Select(p => p.Value["ChannelDisplayName"] as string));
			logging.ChannelName.AddRange(channelStatistics.Select(p => p.Value["ChannelName"] as string));
			logging.Color.AddRange(channelStatistics.Select(p => p.Value["Color"] as string));
			logging.ChannelVisibility.AddRange(channelStatistics.Select(p => (bool)p.Value["ChannelVisibility"]));
			logging.Comment.AddRange(channelStatistics.Select(p => string.Empty));
			// A channel with no numeric samples reports ---- as average and double.MinValue and
			// double.MaxValue as numeric max and min. Its times format as 0001-01-01 00:00:00
			// unless an overrange sample set them.
			logging.Statistics[0].ChannelList.AddRange(channelStatistics.Select(p => {
				Dictionary<string, object> stats = p.Value["Statistics"] as Dictionary<string, object>;
				return new Logging.LStatistic.LSChannel {
					Ave = new Logging.LStatistic.LSChannel.LAverage {
						Value = GetAveValue(stats),
						Unit = p.Value["Unit"] as string,
						Si = p.Value["Si"] as string
					},
					Max = new Logging.LStatistic.LSChannel.LMaxMin {
						Value = stats["MaxStr"] as string,
						doubleValue = ((double)stats["MaxDouble"]).ToString(CultureInfo.InvariantCulture),
						Date = ((DateTime)stats["MaxDateTime"]).ToString("yyyy-MM-dd"),
						Time = ((DateTime)stats["MaxDateTime"]).ToString("HH:mm:ss"),
						Unit = p.Value["Unit"] as string,
						Si = p.Value["Si"] as string
					},
					Min = new Logging.LStatistic.LSChannel.LMaxMin {
						Value = stats["MinStr"] as string,
						doubleValue = ((double)stats["MinDouble"]).ToString(CultureInfo.InvariantCulture),
						Date = ((DateTime)stats["MinDateTime"]).ToString("yyyy-MM-dd"),
						Time = ((DateTime)stats["MinDateTime"]).ToString("HH:mm:ss"),
						Unit = p.Value["Unit"] as string,
						Si = p.Value["Si"] as string
					}
				};
			}));

			return logging;
		}

		/// <summary>
		/// Gives ---- when no numeric sample was counted, an empty string when stats are null or
		/// lack the keys, and otherwise the average in invariant culture, so 1.0 becomes 1.
		/// </summary>
		string GetAveValue(Dictionary<string, object> stats) {
			string retStr = string.Empty;
			if (stats == null) {
				return retStr;
			}

			if (!stats.ContainsKey("AveDouble") || !stats.ContainsKey("NumericCount")) {
				return retStr;
			}

			double aveDouble = (double)stats["AveDouble"];
			if ((int)stats["NumericCount"] == 0) {
				retStr = "----";
			} else {
				retStr = aveDouble.ToString(CultureInfo.InvariantCulture);
			}

			return retStr;
		}

		/// <summary>
		/// Writes UTF-8 JSON to logging.json inside a new GUID folder under the data root. uuid is
		/// assigned before the try, so it is set even when an IO or serialization error makes this
		/// return false.
		/// </summary>
		bool SaveLogging(Logging logging, out string uuid) {
			uuid = Guid.NewGuid().ToString();
			try {
				string dir = Path.GetDirectoryName(Path.Combine(this.mDataRootDir, uuid, "logging.json"));
				if (!Directory.Exists(dir))
					Directory.CreateDirectory(dir);
				BRILAVEL.GENNECT.One.Common.Utilities.Serializer.JsonSerializer.SerializeToFile(Path.Combine(this.mDataRootDir, uuid, "logging.json"), logging, Encoding.UTF8);
			} catch (Exception ex) {
				Console.WriteLine(ex.Message);
				return false;
			}
			return true;
		}

		/// <summary>
		/// Builds one header for the saved folder: Folder and Uuid are both the GUID, Datetime is
		/// the first alarm's date, and Title summarizes the alarms per instrument.
		/// </summary>
		List<CommonHeader> CreateCommonHeaders(string uuid, ClassAlarmData[] alarms) {
			List<string> instruments, models, serials;
			DateTime dt;
			Dictionary<string, List<ClassAlarmData>> instAlarmsDict = this.GetInstrumentAlarmsDictionary(alarms, out instruments, out models, out serials, out dt);

			List<CommonHeader> commonHeaders = new List<CommonHeader>();
			commonHeaders.Add(new CommonHeader {
				Additional = new List<string>(),
				Check = false,
				CoFolders = new List<string>(),
				Comment = GetCommentFromAlarms(instAlarmsDict),
				Datetime = dt.ToString("yyyy-MM-dd HH:mm:ss"),
				Folder = uuid,
				Gps = new List<string>(),
				GroupPath = @"",
				Instrument = instruments,
				Model = models,
				Serial = serials,
				Tag = new List<string> { "Alarm" },
				Title = GetTitleFromAlarms(instAlarmsDict),
				Type = "logging",
				Uuid = uuid,
			});

			return commonHeaders;
		}

		/// <summary>
		/// Groups alarms by rpID and gathers the distinct ids, models and serials, giving dt as the
		/// first alarm's AlarmDate or the current time for an empty array. The lists come from
		/// separate HashSets and need not line up by index: A#1 and A#2 give two instruments but
		/// one model.
		/// </summary>
		Dictionary<string, List<ClassAlarmData>> GetInstrumentAlarmsDictionary(Brilavel.SmartSite.MainObject.ClassAlarmData[] alarms, out List<string> instruments, out List<string> models, out List<string> serials, out DateTime dt) {
			List<DateTime> dtList = new List<DateTime>();
			HashSet<string> instrumentHashSet = new HashSet<string>();
			HashSet<string> modelHashSet = new HashSet<string>();
			HashSet<string> serialHashSet = new HashSet<string>();
			Dictionary<string, List<ClassAlarmData>> retDict = new Dictionary<string, List<Brilavel.SmartSite.MainObject.ClassAlarmData>>();
			foreach (ClassAlarmData alarm in alarms) {
				string model;
				string serial;
				GetModelSerial(alarm.rpID, out model, out serial);

				instrumentHashSet.Add(alarm.rpID);
				modelHashSet.Add(model);
				serialHashSet.Add(serial);
				dtList.Add(alarm.AlarmDate);
				string key = alarm.rpID;
				if (!retDict.ContainsKey(key)) {
					retDict[key] = new List<Brilavel.SmartSite.MainObject.ClassAlarmData>();
				}
				retDict[key].Add(alarm);
			}

			instruments = instrumentHashSet.ToList<string>();
			models = modelHashSet.ToList<string>();
			serials = serialHashSet.ToList<string>();
			dt = dtList.Count == 0 ? DateTime.Now : dtList[0];
			return retDict;
		}

		/// <summary>
		/// Splits a value like X#12 into model X and serial 12; null, empty, or anything not giving
		/// exactly two non-empty parts leaves both empty.
		/// </summary>
		void GetModelSerial(string modelAndSerial, out string model, out string serial) {
			model = string.Empty;
			serial = string.Empty;

			if (string.IsNullOrEmpty(modelAndSerial)) {
				return;
			}

			string[] modelAndSerialStrs = modelAndSerial.Split(new char[] { '#' }, StringSplitOptions.RemoveEmptyEntries);
			if (modelAndSerialStrs == null || modelAndSerialStrs.Count() != 2) {
				return;
			}

			model = modelAndSerialStrs[0];
			serial = modelAndSerialStrs[1];
		}

		/// <summary>
		/// Each instrument adds its key, then, if it has alarms, "[ comment : info," per alarm and
		/// " ]", with a comma after each group and TrimEnd applied after each loop. When more than
		/// five alarms exist in total, rpInformation is left out.
		/// </summary>
		string GetTitleFromAlarms(Dictionary<string, List<ClassAlarmData>> instAlarmsDict) {
			string retStr = string.Empty;
			StringBuilder title = new StringBuilder();
			if (instAlarmsDict == null) {
				return retStr;
			}

			int totalAlarms = instAlarmsDict.Sum(kv => {
				return kv.Value == null ? 0 : kv.Value.Count();
			});

			foreach (var item in instAlarmsDict) {
				title.Append(item.Key);
				if (item.Value.Count > 0) {
					title.Append(@"[ ");
					foreach (var alarm in item.Value) {
						if (totalAlarms > 5) {
							title.Append(alarm.rpAlarmComment);
						} else {
							title.Append(string.Format(@"{0} : {1}", alarm.rpAlarmComment, alarm.rpInformation));
						}
						title.Append(@",");
					}
					title.TrimEnd(',');
					title.Append(@" ]");
				}
				title.Append(@",");
			}
			title.TrimEnd(',');
			retStr = title.ToString();
			return retStr;
		}

		/// <summary>
		/// Returns an empty string, so the header comment is blank.
		/// </summary>
		string GetCommentFromAlarms(Dictionary<string, List<ClassAlarmData>> instAlarmsDict) {
			string retStr = string.Empty;
			return retStr;
		}

		/// <summary>
		/// Failures while building or sending the message are swallowed, so the saved file stays on
		/// disk even if nothing is notified.
		/// </summary>
		void NotifyLoggingDataCompleted(List<CommonHeader> commonHeaders) {
			try {
				IpcCommonHeaderMessage message = new IpcCommonHeaderMessage(this.mDispatcherGuid, commonHeaders);
				this.mDispatcher.SendMessage(message);
			} catch { }
		}

	}
}
