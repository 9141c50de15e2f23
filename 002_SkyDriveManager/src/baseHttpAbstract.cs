/*
 * Runs one background worker's whole conversation with the storage site: a cookie list, a
 * hand-built HTTP client that follows redirects itself, retry loops for page fetches, downloads
 * and uploads, and regex scrapers that turn fetched pages into folder, file and quota data. Every
 * fetch leaves the decoded page in _htmlContent, and getString and the get...List scrapers read
 * that field, so each scrape must come after the fetch it depends on. Results and progress reach
 * the form as delegates posted through sender.BeginInvoke. requestStop sets the shared userStop
 * flag, which every transfer loop and wait checks. When a fetch is redirected to the sign-in page,
 * ReLogin replays the sign-in with a fresh cookie list and the original request is then repeated.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Security;
using System.Text;
using System.Text.RegularExpressions;
using System.Web;
using System.Windows.Forms;
using System.Timers;
using System.IO.Compression;
using System.Security.Cryptography;
using System.Threading;
using System.Collections.Generic;
using SkyDriveManager.generalComponents;

namespace SkyDriveManager
{
	/// <summary>
	/// Subclasses supply OnReportMessage and DataUpdate. Throughout this class, message type 0
	/// marks progress lines and 1 marks errors. DataUpdate receives 0 with a resolved file name, 1
	/// with a file size and 2 with each fetched page body, including error bodies.
	/// </summary>
	abstract class baseHttpAbstract
	{

		/// <summary>
		/// Control whose UI thread runs every callback. Each On... method calls BeginInvoke on it,
		/// so its handle must already exist. Each delegate must accept the posted object array in
		/// the same count, order and types.
		/// </summary>
		public ContainerControl sender;
		public Delegate reportAccountSpace;
		public Delegate reportLoginMessage;
		public Delegate returnCookieSession;
		public Delegate completedLogin;
		public Delegate returnHomeUrl;
		/// <summary>
		/// Source of InstanceID for the login and upload callbacks, of the sa value added to
		/// requested URLs, and of the account and password that ReLogin posts.
		/// </summary>
		public accountInstance mAccountInstance;
		/// <summary>
		/// While true, a redirect to the sign-in page is followed like any other redirect instead
		/// of starting ReLogin; ReLogin sets it only around one GET in its own sequence.
		/// </summary>
		public bool normal;

		public Delegate reportUploadMessage;
		public Delegate uploadProgress;
		public Delegate uploadDataUpdate;
		public Delegate uploadCompleted;
		/// <summary>
		/// Source of InstanceID and TotalSize for upload progress and completion reports.
		/// </summary>
		public uploadInstance mUploadInstance;

		public Delegate reportDownloadMessage;
		public Delegate downloadProgress;
		public Delegate downloadDataUpdate;
		public Delegate downloadCompleted;
		/// <summary>
		/// Holds the save directory, file name and TotalSize that MyGetFile reads and fills in, and
		/// the InstanceID for download callbacks.
		/// </summary>
		public downloadInstance mDownloadInstance;

		public Delegate reportDeleteMessage;
		public Delegate deleteCompleted;
		public deleteInstance mDeleteInstance;

		public Delegate returnFolderList;
		public Delegate returnFileList;
		public Delegate processComplete;

		public Delegate reportLogMessage;

		public Delegate renameFolder;
		public Delegate deleteFolder;
		public Delegate deleteFile;
		public Delegate renameFile;


		public Delegate addFolderItem;
		public Delegate addTopItem;
		public Delegate addDirectoryList;
		public Delegate actionCompleted;

		public Delegate receiveRealLink;

		public string execCommand;
		public int treeNodeID;

		/// <summary>
		/// 回报讯息
		/// </summary>
		/// <param name="type"></param>
		/// <param name="message"></param>
		public abstract void OnReportMessage(int type, string message);

		/// <summary>
		/// 触发DataUpdate
		/// </summary>
		/// <param name="updateType"></param>
		/// <param name="updateString"></param>
		public abstract void DataUpdate(int updateType, string updateString);
		/// <summary>
		/// 要求停止
		/// </summary>
		public void requestStop()
		{
			// The flag is set before Abort, so when the pending GetResponse or stream Read throws,
			// the catch blocks already see userStop and report a user stop instead of the
			// exception text.
			userStop = true;
			// Aborting the shared current request unblocks a worker that is waiting on the
			// network; a worker that is sleeping notices only through the flag.
			if (_httpWebRequest != null) _httpWebRequest.Abort();
		}
		/// <summary>
		/// 设定设定档
		/// </summary>
		/// <param name="_config"></param>
		public void setConfig(config _config)
		{
			// Config counts in seconds and kilobytes, while the worker counts in milliseconds and
			// bytes; for example, RetryDelay 5 becomes maxDelay 5000 and MaxUploadBufferSize 256
			// becomes 262144. Call this before any request, because GetProxy reads Config on every
			// request.
			Config = _config;
			maxRetry = Config.MaxRetry;
			maxDelay = Config.RetryDelay * 1000;
			maxTimeout = Config.MaxTimeout * 1000;
			downloadBufferSize = Config.MaxDownloadBufferSize * 1024;
			uploadBufferSize = Config.MaxUploadBufferSize * 1024;
		}
		#region 主控台页
		public void OnReportAccountSpace(double usedSize, double totalSize)
		{
			// Posts the quota figures with the account's InstanceID; mAccountInstance must be set
			// or this throws before anything is posted.
			sender.BeginInvoke(reportAccountSpace,
				new object[] { mAccountInstance.InstanceID, usedSize, totalSize});
		}
		/// <summary>
		/// 取得cookie session
		/// </summary>
		/// <param name="session"></param>
		public void OnReturnCookieSession(List<myCookie> session)
		{
			// A cookie session is returned only when an account instance is attached; otherwise
			// the call does nothing.
			if (mAccountInstance != null)
				sender.BeginInvoke(returnCookieSession,
					new object[] { mAccountInstance.InstanceID, session });
		}
		/// <summary>
		/// 回传首页网址
		/// </summary>
		/// <param name="homeUrl"></param>
		public void OnReturnHomeUrl(string homeUrl)
		{
			sender.BeginInvoke(returnHomeUrl,
				new object[] { mAccountInstance.InstanceID, homeUrl });
		}
		/// <summary>
		/// 传送 登入完毕 讯息
		/// </summary>
		/// <param name="success"></param>
		public void OnCompletedLogin(bool success)
		{
			// Also passes userStop, so the receiver can tell a cancelled login from a failed one.
			sender.BeginInvoke(completedLogin,
				new object[] { mAccountInstance.InstanceID, success, userStop});
		}
		#endregion

		#region 下载页
		/// <summary>
		/// Report Download Progress
		/// </summary>
		public void OnReportDownloadProgress()
		{
			// Speed is the bytes counted since startTime divided by the elapsed seconds; MyGetFile
			// resets both just before it starts the timer. For example, 5,242,880 bytes in 2 s
			// gives 2,621,440 B/s.
			endTime = DateTime.Now;
			TimeSpan ts = endTime.Subtract(startTime);
			bytesPerSecond = totalBytesRead / ts.TotalSeconds;
			realBytesPerSecond = realTotalBytesRead / ts.TotalSeconds;

			string bytesPerSecondString;
			double statisticsValue;
			double _totalBytesRead = totalBytesRead;
			double _realBytesPerSecond = realBytesPerSecond;
			// Above 1,048,576 B/s the figure is shown in MB/s, otherwise in KB/s, rounded to two
			// decimals; for example, 2,621,440 B/s shows as 2.5MB/s and 512,000 B/s shows as
			// 500KB/s.
			if (_realBytesPerSecond > 1024 * 1024)
			{
				statisticsValue = Math.Round((double)(_realBytesPerSecond / 1024 / 1024), 2);
				bytesPerSecondString = statisticsValue.ToString() + "MB/s";
			}
			else
			{
				statisticsValue = Math.Round((double)_realBytesPerSecond / 1024, 2);
				bytesPerSecondString = statisticsValue.ToString() + "KB/s";
			}
			// Dividing the bytes still to come by the rounded speed gives seconds, so 10,000,000
			// bytes left at 500,000 B/s gives 20.
			double remainingBytes = mDownloadInstance.TotalSize - _totalBytesRead;
			double remainingTime;
			// Before any byte has been counted the speed is zero, and the fixed value 362439 is
			// sent as the remaining time.
			if (bytesPerSecond != 0)
				remainingTime = remainingBytes / (long)Math.Round((double)_realBytesPerSecond, 0);
			else
				remainingTime = 362439;

			// The download receiver takes id, total size, speed text, bytes read, remaining time
			// and raw speed in exactly this order; the upload report below uses a different order.
			sender.BeginInvoke(downloadProgress,
				new object[] {
					mDownloadInstance.InstanceID
					, mDownloadInstance.TotalSize
					, bytesPerSecondString
					, _totalBytesRead
					, remainingTime
					, _realBytesPerSecond
					});
		}
		/// <summary>
		/// 下载完毕
		/// </summary>
		/// <param name="success"></param>
		public void OnDownloadCompleted(bool success)
		{
			// Passes userStop along with success, so a stopped download can be told apart from a
			// failed one.
			sender.BeginInvoke(downloadCompleted,
				new object[] { mDownloadInstance.InstanceID, success, userStop });
		}

		#region 档案重试
		/// <summary>
		/// Makes up to maxRetry + 1 attempts; for example, maxRetry 3 tries #0 to #3 and waits
		/// maxDelay after each of the first three failures only. A user stop ends the loop at once
		/// with false.
		/// </summary>
		public bool GetHtml(string _url, string method)
		{
			int retry = 0;
			while (retry <= maxRetry)
			{
				OnReportMessage(0, "#" + retry + " --------------------");
				// The cookie header is rebuilt for every attempt, so cookies stored by a failed
				// attempt go out with the next one.
				if (GetHtmlContent(_url, method, formCookie(_url))) return true;
				else if (userStop) return false;
				else
				{
					// There is no wait after the last attempt; control falls straight through to
					// the final failure message.
					if (retry < maxRetry)
					{
						OnReportMessage(1, "错误 #" + retry);
						delay(maxDelay);
					}
				}
				++retry;
			}
			OnReportMessage(1, "已达重试最大次数...");
			return false;
		}

		#endregion
		#region 撷取网页
		/// <summary>
		/// Fetches one page and returns true once a body has been read with no further redirect.
		/// Cookies from Set-Cookie are merged into mCookieList, the body lands in _htmlContent and
		/// is sent as DataUpdate(2), and referer moves to this URL. Redirects are followed by
		/// recursive calls. Any exception returns false, and GetHtml retries.
		/// </summary>
		public bool GetHtmlContent(string url, string method, string cookie)
		{
			string allDomain;
			try
			{
				string temp = url;
				allDomain = temp.Substring(0, temp.IndexOf("//"));
				temp = temp.Substring(temp.IndexOf("//") + 2);
				if (temp.IndexOf("/") != -1)
					allDomain = allDomain + "//" + temp.Substring(0, temp.IndexOf("/"));
				else
					allDomain = allDomain + "//" + temp;


				// The account's sa value is added once, with "&" or "?" as the URL already needs;
				// a URL that already carries "sa=" is left alone.
				if (mAccountInstance != null)
				{
					if (!string.IsNullOrEmpty(mAccountInstance.SaValue))
					{
						if (url.IndexOf("sa=") == -1)
						{
							if (url.IndexOf("?") != -1)
							{
								url = url + "&sa=" + mAccountInstance.SaValue;
							}
							else
							{
								url = url + "?sa=" + mAccountInstance.SaValue;
							}
						}
					}
				}
				Uri Url;
				// URLs containing "%u" escapes are built with the dontEscape constructor so Uri
				// does not re-encode them.
				if (url.IndexOf("%u") == -1)
					Url = new Uri(url);
				else
					Url = new Uri(url, true);

				currentUrl = url;
				OnReportMessage(0, " 联机: " + method.ToUpper() + " " + url);

				// The request is kept in a shared field so requestStop can abort it from the UI
				// thread.
				_httpWebRequest = (HttpWebRequest)HttpWebRequest.Create(Url);
				_httpWebRequest.UserAgent = userAgent;
				_httpWebRequest.Accept = "text/xml,application/xml,application/xhtml+xml,text/html,text/plain,image/png,*/*";
				_httpWebRequest.Headers.Add("Accept-Language: zh-tw,en-us");
				// keepAlive applies to a single request: it is read here and cleared at once.
				_httpWebRequest.KeepAlive = keepAlive;
				if (keepAlive)
					keepAlive = false;

				if (!string.IsNullOrEmpty(cookie))
					_httpWebRequest.Headers.Add("Cookie", cookie);
				_httpWebRequest.Headers.Add(HttpRequestHeader.AcceptEncoding, "gzip,deflate");

				_httpWebRequest.Headers.Add(HttpRequestHeader.Pragma, "no-cache");
				// Automatic redirects are off so that every hop's Set-Cookie is captured and
				// Location can be checked for error and sign-in pages.
				_httpWebRequest.AllowAutoRedirect = false;
				_httpWebRequest.Timeout = maxTimeout;
				if (!string.IsNullOrEmpty(referer))
					_httpWebRequest.Referer = referer;
				_httpWebRequest.Proxy = GetProxy();

				// The POST body is postData encoded as ASCII, so the caller must place already
				// URL-encoded form text there before calling.
				if (method.ToUpper() == "POST")
				{
					ASCIIEncoding encoding = new ASCIIEncoding();
					byte[] data = encoding.GetBytes(postData);

					_httpWebRequest.Method = "POST";
					_httpWebRequest.ContentLength = data.Length;
					_httpWebRequest.ContentType = "application/x-www-form-urlencoded";

					_httpWebRequest.ServicePoint.Expect100Continue = false;

					Stream Post = _httpWebRequest.GetRequestStream();
					Post.Write(data, 0, data.Length);
					Post.Close();
				}

				// These ServicePoint settings apply to every request to the same host, not only to
				// this one.
				_httpWebRequest.ServicePoint.Expect100Continue = false;
				_httpWebRequest.ServicePoint.UseNagleAlgorithm = false;
				_httpWebRequest.ServicePoint.ConnectionLimit = System.Int32.MaxValue;

				// Because redirects are off, 3xx replies return normally here; 4xx and 5xx replies
				// throw WebException, and the catch below still reads their body.
				_httpWebResponse = (HttpWebResponse)_httpWebRequest.GetResponse();
				#region 撷取cookie

				// This string built from the Cookies collection is overwritten below by the raw
				// Set-Cookie header, which is the only input to setCookieList.
				_wholeCookie = "";
				foreach (Cookie ck in _httpWebResponse.Cookies)
					_wholeCookie = _wholeCookie + ck.Name + ": " + ck.Value + "\r\n";

				#endregion

				_compressStream =
					_httpWebResponse.GetResponseStream();
				// The body is decompressed to match Content-Encoding, because the request
				// advertised gzip and deflate.
				if (_httpWebResponse.ContentEncoding.ToLower().Contains("gzip"))
					_compressStream = new GZipStream(_compressStream,
						CompressionMode.Decompress);
				else if (_httpWebResponse.ContentEncoding.ToLower().Contains("deflate"))
					_compressStream = new DeflateStream(_compressStream,
						CompressionMode.Decompress);


				// The body is decoded with hostEncoding and NUL characters are stripped, so the
				// regex scrapers work on clean text.
				_streamReader = new StreamReader(_compressStream, Encoding.GetEncoding(hostEncoding));
				_htmlContent = _streamReader.ReadToEnd();
				_htmlContent=_htmlContent.Replace("\0","");
				DataUpdate(2, _htmlContent);

				string locationString
					= _httpWebResponse.Headers["Location"];


				// The raw header can hold several cookies joined by commas; setCookieList splits
				// them.
				_wholeCookie = _httpWebResponse.Headers["Set-Cookie"];

				if (!string.IsNullOrEmpty(_wholeCookie))
					setCookieList(_wholeCookie);

				_compressStream.Close();
				_httpWebResponse.Close();
				_streamReader.Close();

				// Every fetched URL becomes the Referer of the next request of any kind, including
				// file transfers.
				referer = url;

				if (!string.IsNullOrEmpty(locationString))
				{
					// A redirect to the fatal error page ends with false and no retry inside this
					// call; GetHtml may still retry.
					if (locationString.IndexOf("FatalError.html?aspxerrorpath") != -1)
					{
						//skydrive服务器错误，找不到档案，无法完成请求
						OnReportMessage(1, "出现FatalError页面");
						return false;
					}
					else if (normal == false && locationString.IndexOf("login.srf?") != -1)
					{
						OnReportMessage(1, "出现登入页面, 重新登入...");
						string savedPostData = postData;
						if (!ReLogin())
						{
							postData = savedPostData;
							return false;
						}
						postData = savedPostData;
						return GetHtmlContent(url, method, formCookie(url));
					}


					#region 转跳网页
					// A path-only Location is made absolute with the scheme and host cut out at
					// the top.
					if (locationString.StartsWith("/"))
						locationString = allDomain + locationString;

					string _locationString = locationString.Substring(locationString.IndexOf("://") + 3);
					string _url = url.Substring(url.IndexOf("://") + 3);

					if (_url.Equals(_locationString))
					{
						OnReportMessage(0, "转跳 : " + method.ToUpper() + " " + locationString);
						return GetHtmlContent(locationString, method, formCookie(locationString));
					}
					else
					{
						OnReportMessage(0, "转跳 : GET " + locationString);
						return GetHtmlContent(locationString, "GET", formCookie(locationString));
					}
					#endregion
				}
			}
			catch (System.Net.WebException wex)
			{
				// An error reply's body is still published through DataUpdate(2), so callers can
				// scrape error pages.
				if (wex.Response != null)
				{
					Stream errorResponseStream = wex.Response.GetResponseStream();
					// Length is read only on seekable streams; a non-seekable stream is read
					// regardless.
					if (errorResponseStream != null && (!errorResponseStream.CanSeek || errorResponseStream.Length > 0))
					{
						StreamReader reader = new StreamReader(errorResponseStream);
						_htmlContent = reader.ReadToEnd();
						_htmlContent = _htmlContent.Replace("\0", "");
						DataUpdate(2, _htmlContent);
					}
				}
				errorMessages = "WebException: " + wex.Message + "\r\n" + wex.StackTrace;
				// After requestStop the abort surfaces here, and it is reported as a user stop
				// instead of as an error.
				if (!userStop)
					OnReportMessage(1, errorMessages);
				else OnReportMessage(1, "使用者停止");
				if (_httpWebRequest != null)
					_httpWebRequest.Abort();
				if (_httpWebResponse != null)
					_httpWebResponse.Close();
				if (_streamReader != null)
					_streamReader.Close();
				if (_compressStream != null)
					_compressStream.Close();
				return false;
			}
			catch (System.Exception ex)
			{
				errorMessages = "Exception: " + ex.Message + "\r\n" + ex.StackTrace;
				OnReportMessage(1, errorMessages);
				if (_httpWebRequest != null)
					_httpWebRequest.Abort();
				if (_httpWebResponse != null)
					_httpWebResponse.Close();
				if (_streamReader != null)
					_streamReader.Close();
				if (_compressStream != null)
					_compressStream.Close();
				return false;
			}
			finally
			{
				// Runs after every exit, including after the recursive redirect calls return; it
				// aborts and closes whatever the shared fields hold at that moment.
				if (_httpWebRequest != null)
					_httpWebRequest.Abort();
				if (_httpWebResponse != null)
					_httpWebResponse.Close();
				if (_streamReader != null)
					_streamReader.Close();
				if (_compressStream != null)
					_compressStream.Close();

				// A full garbage collection is forced after every page fetch.
				GC.Collect();
			}
			return true;
		}
		/// <summary>
		/// 每次ti_Elapsed事件触发，就传送下载的进度讯息
		/// </summary>
		public System.Timers.Timer ti;

		/// <summary>
		/// 开始下载时间
		/// </summary>
		DateTime startTime;
		/// <summary>
		/// 结束下载时间
		/// </summary>
		DateTime endTime;
		/// <summary>
		/// Download byte counter read by the speed calculation; it is reset together with
		/// totalBytesRead.
		/// </summary>
		double realTotalBytesRead;
		/// <summary>
		/// Upload byte counter read by OnReportUploadProgress; it is reset together with
		/// bytesTotal.
		/// </summary>
		double realBytesTotal;

		/// <summary>
		/// Runs on a thread-pool thread whenever ti fires, reading the counters that the download
		/// loop is updating.
		/// </summary>
		public void ti_Elapsed(object sender, System.Timers.ElapsedEventArgs e)
		{
			OnReportDownloadProgress();
		}

		#region 下载重试
		/// <summary>
		/// 抓取档案
		/// </summary>
		/// <param name="fileUrl"></param>
		/// <returns></returns>
		public bool GetFile(string fileUrl)
		{
			// Download version of the GetHtml retry loop: up to maxRetry + 1 attempts, a wait
			// between attempts, and an immediate stop on userStop. The cookie header is rebuilt
			// from the current list for each attempt.
			int retry = 0;
			while (retry <= maxRetry)
			{
				OnReportMessage(0, "#" + retry + " 下载: GET " + fileUrl);
				if (MyGetFile(fileUrl, "GET", formCookie(fileUrl))) return true;
				else if (userStop) return false;
				else
				{
					if (retry < maxRetry)
					{
						OnReportMessage(1, "错误 #" + retry);
						delay(maxDelay);
					}
				}
				++retry;
			}
			OnReportMessage(1, "已达重试最大次数...囧rz");
			return false;
		}
		#endregion
		/// <summary>
		/// Downloads one file into SaveDirectory, writing it first under a ".temp!" name and
		/// renaming it only when the byte count matches Content-Length. The file name comes from
		/// Content-Disposition or from the URL's last segment. Returns true when the file was saved
		/// or already exists, and false on any failure or user stop.
		/// </summary>
		public bool MyGetFile(string fileUrl, string method, string cookie)
		{
			try
			{
				// The directory is created if missing. Paths are built by plain concatenation, so
				// SaveDirectory must end with a path separator.
				string saveDirectory = mDownloadInstance.SaveDirectory;
				if (!Directory.Exists(saveDirectory))
					Directory.CreateDirectory(saveDirectory);

				string filePath = "";
				string tempPath = "";
				Int64 startPos = 0;		
				if(!string.IsNullOrEmpty(mDownloadInstance.FileName))
				{
					filePath = mDownloadInstance.SaveDirectory + mDownloadInstance.FileName;
					tempPath = mDownloadInstance.SaveDirectory + mDownloadInstance.FileName + ".temp!";

					// A finished file counts as success without any request. A leftover temp file
					// is deleted, so the download restarts from byte zero.
					if (File.Exists(filePath))
					{
						OnReportMessage(1, "文件已存在并完成");
						return true;
					}
					else if (File.Exists(tempPath))
					{
						OnReportMessage(0, "删除 .temp! 文件, 重新下载文件");
						File.Delete(tempPath);
					}
				}

				// Cuts the scheme and host out of the URL; unlike GetHtmlContent, this needs a "/"
				// after the host, or Substring throws and the call returns false.
				string _temp = fileUrl;
				string allDomain = _temp.Substring(0, _temp.IndexOf("//"));
				_temp = _temp.Substring(_temp.IndexOf("//") + 2);
				allDomain = allDomain + "//" + _temp.Substring(0, _temp.IndexOf("/"));

				OnReportMessage(0, "下载 : " + fileUrl);
				_httpWebRequest = (HttpWebRequest)HttpWebRequest.Create(fileUrl);
				_httpWebRequest.UserAgent = userAgent;
				_httpWebRequest.Accept = "image/gif, image/x-xbitmap, image/jpeg, image/pjpeg, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/x-shockwave-flash, */*";
				_httpWebRequest.Headers.Add("Accept-Language: zh-tw, en-us");
				_httpWebRequest.KeepAlive = false;
				_httpWebRequest.AllowAutoRedirect = false;
				if (startPos > 0)
					_httpWebRequest.AddRange((int)startPos - 1);
				_httpWebRequest.Timeout = maxTimeout;
				_httpWebRequest.ReadWriteTimeout = maxTimeout;
				if (!string.IsNullOrEmpty(referer))
					_httpWebRequest.Referer = referer;
				if (!string.IsNullOrEmpty(cookie))
					_httpWebRequest.Headers.Add("Cookie", cookie);
				_httpWebRequest.Proxy = GetProxy();

				// The method is compared case-sensitively here; GetFile always passes "GET".
				if (method == "POST")
				{
					ASCIIEncoding encoding = new ASCIIEncoding();
					byte[] data = encoding.GetBytes(postData);
					_httpWebRequest.Method = "POST";

					_httpWebRequest.ContentLength = data.Length;
					_httpWebRequest.ContentType = "application/x-www-form-urlencoded";

					Stream Post = _httpWebRequest.GetRequestStream();
					Post.Write(data, 0, data.Length);
					Post.Close();
				}

				_httpWebRequest.ServicePoint.Expect100Continue = false;
				_httpWebRequest.ServicePoint.UseNagleAlgorithm = false;
				_httpWebRequest.ServicePoint.ConnectionLimit = System.Int32.MaxValue;

				_httpWebResponse = (HttpWebResponse)_httpWebRequest.GetResponse();
				#region 撷取cookie
				_wholeCookie = "";
				foreach (Cookie ck in _httpWebResponse.Cookies)
					_wholeCookie = _wholeCookie + ck.Name + ": " + ck.Value + "\r\n";

				#endregion

				#region 档案连结转移到其他的已知网址
				// On 301 or 302, cookies are merged and the call recurses on the new Location with
				// the same cookie string it was given, which is not rebuilt from the list.
				if (_httpWebResponse.StatusCode == HttpStatusCode.Found ||
					_httpWebResponse.StatusCode == HttpStatusCode.MovedPermanently)
				{
					string locationString = _httpWebResponse.Headers["Location"];

					_wholeCookie = _httpWebResponse.Headers["Set-Cookie"];

					if (!string.IsNullOrEmpty(_wholeCookie))
						setCookieList(_wholeCookie);


					if (_saveStream != null)
						_saveStream.Close();
					if (_compressStream != null)
						_compressStream.Close();
					_httpWebResponse.Close();
					if (_streamReader != null)
						_streamReader.Close();

					if (locationString.StartsWith("/"))
						locationString = allDomain + locationString;
					OnReportMessage(0, "转跳......");
					return MyGetFile(locationString, method, cookie);
				}
				#endregion
				#region 寻找档名与档名长度
				bool contentLengthExist = false;
				string contentLength = "";
				bool fileNameExist = false;
				string fileName = "";

				string contentMessage = "";

				// Header names are matched without regard to case. When Content-Disposition
				// appears, its value supplies the file name.
				for (int i = 0; i < _httpWebResponse.Headers.Count; i++)
				{
					if (_httpWebResponse.Headers.Keys[i].ToLower().Equals("content-disposition"))
					{
						fileNameExist = true;
						fileName = _httpWebResponse.Headers[i].ToString();
						// Keeps the text after the last "=" without quotes; for example,
						// attachment; filename="a b.txt" gives a b.txt.
						fileName = fileName.Substring(fileName.LastIndexOf("=") + 1);
						fileName = fileName.Replace("\"", "");
					}
					else if (_httpWebResponse.Headers.Keys[i].ToLower().Equals("content-length"))
					{
						contentLengthExist = true;
						contentLength = _httpWebResponse.Headers[i].ToString();
					}
					else if (_httpWebResponse.Headers.Keys[i].ToLower().Equals("content-type"))
					{
						contentMessage = _httpWebResponse.Headers[i].ToString();
					}
				}
				if (!fileNameExist)
				{
					// Only a content type exactly equal to "text/html" counts as a page. That page
					// is published through DataUpdate(2) and the attempt fails. Any other reply
					// without Content-Disposition takes its name from the URL.
					if (contentMessage == "text/html")
					{
						OnReportMessage(1, "服务器回传网页, 没有文件");
						_compressStream =
							_httpWebResponse.GetResponseStream();
						if (_httpWebResponse.ContentEncoding.ToLower().Contains("gzip"))
							_compressStream = new GZipStream(_compressStream,
								CompressionMode.Decompress);
						else if (_httpWebResponse.ContentEncoding.ToLower().Contains("deflate"))
							_compressStream = new DeflateStream(_compressStream,
								CompressionMode.Decompress);

						_streamReader = new StreamReader(_compressStream, Encoding.GetEncoding(hostEncoding));
						_htmlContent = _streamReader.ReadToEnd();
						_htmlContent = _htmlContent.Replace("\0", "");
						DataUpdate(2, _htmlContent);
						return false;
					}
					else
						fileName = fileUrl.Substring(fileUrl.LastIndexOf("/") + 1);
				}
				// A missing Content-Length fails the attempt, because completeness is judged
				// against it.
				if (!contentLengthExist)
				{
					OnReportMessage(1, "错误: 标头不含文件长度");
					return false;
				}
				#endregion

				//Warning: Handling continuation (Partial Content) downloading
				if (startPos > 0 && _httpWebResponse.StatusCode != HttpStatusCode.PartialContent)
				{
					OnReportMessage(1, "不支持断点续传");
					_httpWebResponse.Close();
					File.Delete(tempPath);
					OnReportMessage(0, "删除文件, 重新下载文件");
					return MyGetFile(fileUrl, method, cookie);
				}
				_fileStream = _httpWebResponse.GetResponseStream();
				if (!tempPath.Equals("") && File.Exists(tempPath))
				{
					_saveStream = new FileStream(tempPath, FileMode.OpenOrCreate, FileAccess.Write, FileShare.None, downloadBufferSize);

					if (startPos > 0)
					{
						OnReportMessage(0, "续传....");
						_saveStream.Seek(startPos - 1, SeekOrigin.Current);
					}
				}
				else
				{
					// The name is URL-decoded and reduced to its last path part, so "a%20b.txt"
					// becomes "a b.txt" and "../x.txt" becomes "x.txt"; it is then reported as
					// DataUpdate(0).
					string decodedFileName = Path.GetFileName(HttpUtility.UrlDecode(fileName));
					mDownloadInstance.FileName = decodedFileName;
					DataUpdate(0, decodedFileName);

					filePath = mDownloadInstance.SaveDirectory + mDownloadInstance.FileName;
					tempPath = mDownloadInstance.SaveDirectory + mDownloadInstance.FileName + ".temp!";
					// Existence is checked again once the real name is known, because the first
					// check needed a name that may not have been set.
					if (File.Exists(filePath))
					{
						OnReportMessage(1, "文件已存在并完成");
						return true;
					}
					// FileMode.Create truncates any temp file with this name; downloadBufferSize
					// only sizes this FileStream's buffer.
					_saveStream = new FileStream(tempPath,
					                             FileMode.Create, FileAccess.Write, FileShare.None, downloadBufferSize);
				}
				// Content-Length 0 is a failure. A length of 1 is treated as a file that is
				// already complete: the temp file is closed and renamed right away.
				Double _fileSize = Convert.ToInt64(contentLength);
				if (_fileSize == 0)
				{
					OnReportMessage(1, "回传标头显示文件大小为 0, 视为下载失败.");
					return false;
				}
				else if (_fileSize == 1) //当档案已经存在于下载目录的进阶撷取
				{
					OnReportMessage(1, "文件已存在并完成");
					_httpWebResponse.Close();
					_saveStream.Close();
					File.Move(tempPath, filePath);
					return true;
				}
				// TotalSize is stored before the timer starts, because the progress report
				// computes the remaining bytes from it.
				mDownloadInstance.TotalSize = _fileSize;
				DataUpdate(1, _fileSize.ToString());

				// Network reads go through a separate 64 KB array, whatever downloadBufferSize is
				// set to.
				byte[] buffers = new byte[65536]; //指定一个64K为单位的缓冲区存储从资源流中读出的数据
				double readSize = _fileSize;

				// startTime and the counters are reset before ti starts, so the first tick
				// measures this attempt only.
				startTime = DateTime.Now;
				totalBytesRead = 0;
				bytesPerSecond = 0;
				realTotalBytesRead = 0;
				realBytesPerSecond = 0;

				ti.Start();

				// The loop stops when the header's byte count has arrived or the stream ends
				// early; an early end is caught by the length check below.
				while (readSize > 0) //按缓冲区大小循环接受
				{
					int bytesRead = _fileStream.Read(buffers, 0, buffers.Length);
					if (bytesRead == 0)
						break;
					totalBytesRead += bytesRead;
					realTotalBytesRead += bytesRead;
					readSize -= bytesRead; //计算还需接受数据长度
					_saveStream.Write(buffers, 0, bytesRead);
					// The stop flag is checked after each chunk is written, so a stop leaves the
					// partial temp file in place; the next attempt deletes it.
					if (userStop)
					{
						OnReportMessage(1, "使用者停止");
						ti.Stop();
						_fileStream.Close();
						_httpWebResponse.Close();
						_saveStream.Close();
						return false;
					}
				}
				ti.Stop();

				// The temp file's length is read before closing, for use in the failure message.
				double bytesLength = _saveStream.Length;
				_saveStream.Flush();
				_saveStream.Close();

				// One last report after the timer stops, so the form shows the final byte count.
				OnReportDownloadProgress();

				if (_fileSize != totalBytesRead)
				{
					OnReportMessage(1, "文件不完整, 视为失败(" + bytesLength + " : " + _fileSize + ")");
					return false;
				}
				else
				{
					// The rename succeeds only because filePath was checked as absent earlier in
					// this call.
					File.Move(tempPath, filePath);
				}
			}
			catch (System.Net.WebException wex)
			{
				// Same error handling as GetHtmlContent, plus closing the file streams and
				// stopping ti, so a failed attempt does not keep reporting progress.
				if (wex.Response != null)
				{
					Stream errorResponseStream = wex.Response.GetResponseStream();
					if (errorResponseStream != null && (!errorResponseStream.CanSeek || errorResponseStream.Length > 0))
					{
						StreamReader reader = new StreamReader(errorResponseStream);
						_htmlContent = reader.ReadToEnd();
						_htmlContent = _htmlContent.Replace("\0", "");
						DataUpdate(2, _htmlContent);
					}
				}
				errorMessages = "WebException: " + wex.Message + "\r\n" + wex.StackTrace;
				if (!userStop)
					OnReportMessage(1, errorMessages);
				else OnReportMessage(1, "使用者停止");
				if (_httpWebRequest != null)
					_httpWebRequest.Abort();
				if (_httpWebResponse != null)
					_httpWebResponse.Close();
				if (_fileStream != null)
					_fileStream.Close();
				if (_saveStream != null)
					_saveStream.Close();
				if (ti.Enabled)
					ti.Stop();
				return false;
			}
			catch (System.Exception ex)
			{
				errorMessages = "Exception: " + ex.Message + "\r\n" + ex.StackTrace;
				OnReportMessage(1, errorMessages);
				if (_httpWebRequest != null)
					_httpWebRequest.Abort();
				if (_httpWebResponse != null)
					_httpWebResponse.Close();
				if (_fileStream != null)
					_fileStream.Close();
				if (_saveStream != null)
					_saveStream.Close();
				if (ti.Enabled)
					ti.Stop();
				return false;
			}
			finally
			{
				// Runs on every exit, including after a recursive redirect call has returned, and
				// forces a collection as the page fetch does.
				if (_httpWebRequest != null)
					_httpWebRequest.Abort();
				if (_httpWebResponse != null)
					_httpWebResponse.Close();
				if (_fileStream != null)
					_fileStream.Close();
				if (_saveStream != null)
					_saveStream.Close();
				if (ti.Enabled)
					ti.Stop();
				GC.Collect();
			}
			return true;
		}
		#endregion
		#endregion

		#region 上传页
		#region 进度报告
		/// <summary>
		/// Same speed and remaining-time formulas as the download report, applied to bytesTotal
		/// against mUploadInstance.TotalSize; MyUploadFile resets startTime and the counters before
		/// starting ti2.
		/// </summary>
		public void OnReportUploadProgress()
		{
			endTime = DateTime.Now;
			TimeSpan ts = endTime.Subtract(startTime);
			bytesPerSecond = bytesTotal / ts.TotalSeconds;
			realBytesPerSecond = realBytesTotal / ts.TotalSeconds;

			string bytesPerSecondString;
			double statisticsValue;
			double _bytesTotal = bytesTotal;
			double _realBytesPerSecond = realBytesPerSecond;
			if (_realBytesPerSecond > 1024 * 1024)
			{
				statisticsValue = Math.Round((double)(_realBytesPerSecond / 1024 / 1024), 2);
				bytesPerSecondString = statisticsValue.ToString() + "MB/s";
			}
			else
			{
				statisticsValue = Math.Round((double)_realBytesPerSecond / 1024, 2);
				bytesPerSecondString = statisticsValue.ToString() + "KB/s";
			}
			double remainingBytes = mUploadInstance.TotalSize - _bytesTotal;
			double remainingTime;
			if (bytesPerSecond != 0)
				remainingTime = remainingBytes / (long)Math.Round((double)_realBytesPerSecond, 0);
			else
				remainingTime = 362439;

			// The upload receiver takes id, bytes sent, remaining time, raw speed and speed text
			// in exactly this order.
			sender.BeginInvoke(uploadProgress,
				new object[] {
					mUploadInstance.InstanceID
					, _bytesTotal
					, remainingTime
					, _realBytesPerSecond
					, bytesPerSecondString
					});
		}
		/// <summary>
		/// 上传完成
		/// </summary>
		/// <param name="success"></param>
		public void OnUploadCompleted(bool success)
		{
			// Any exception from posting, such as a null account instance or a disposed form, is
			// swallowed, so the worker thread continues.
			try
			{
				sender.BeginInvoke(uploadCompleted,
					new object[] { mUploadInstance.InstanceID, mAccountInstance.InstanceID, success, userStop });
			}
			catch { }
		}
		#endregion		
		#region 上传重试
		/// <summary>
		/// 上传档案重试
		/// </summary>
		/// <param name="uploadfile"></param>
		/// <param name="url"></param>
		/// <param name="fileFormName"></param>
		/// <param name="contenttype"></param>
		/// <param name="cookie"></param>
		/// <returns></returns>
		public bool UploadFile(string uploadfile, string url,
			string fileFormName, string contenttype, string cookie)
		{
			// Upload version of the retry loop. The cookie string passed in is reused unchanged on
			// every attempt, and formField is resent each time because nothing clears it.
			int retry = 0;
			while (retry <= maxRetry)
			{
				OnReportMessage(0, "#" + retry + " : " + uploadfile);
				if (MyUploadFile(uploadfile, url, fileFormName, contenttype, cookie)) return true;
				else if (userStop) return false;
				else
				{
					if (retry < maxRetry)
					{
						OnReportMessage(1, "错误 #" + retry);
						delay(maxDelay);
					}
				}
				++retry;
			}
			OnReportMessage(1, "已达重试最大次数");
			return false;
		}
		#endregion
		/// <summary>
		/// 每次ti2_Elapsed事件触发，就传送上传的进度讯息
		/// </summary>
		public System.Timers.Timer ti2;

		/// <summary>
		/// ti2事件，传送显示上传的进度讯息
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		public void ti2_Elapsed(object sender, System.Timers.ElapsedEventArgs e)
		{
			// Runs on a thread-pool thread while the upload loop updates bytesTotal.
			OnReportUploadProgress();
		}

		/// <summary>
		/// 表单上的Field名称
		/// </summary>
		public string formField;
		/// <summary>
		/// 分隔字串
		/// </summary>
		public string boundary;
		/// <summary>
		/// 设定表单上的Field资料，放置于formField变数里
		/// </summary>
		/// <param name="name"></param>
		/// <param name="value"></param>
		public void setFormField(string name, string value)
		{
			// Adds one multipart text field. boundary must be set first. Fields pile up until the
			// caller resets formField. For example, with boundary XYZ, name a and value 1 it adds
			// "--XYZ", "Content-Disposition: form-data; name="a"", a blank line and "1", each
			// ending with CRLF.
			formField = formField + "--" + boundary + "\r\n";
			formField = formField + "Content-Disposition: form-data; name=\"" + name + "\"\r\n\r\n";
			formField = formField + value + "\r\n";
		}

		/// <summary>
		/// Cleared by asyncWriteCallback after an asynchronous write finishes, whether or not it
		/// succeeded.
		/// </summary>
		private bool asyncrProcess;
		/// <summary>
		/// Completes a BeginWrite on requestStream. On failure it reports the error unless the user
		/// stopped, then aborts the request and closes every upload stream and ti2.
		/// </summary>
		private void asyncWriteCallback(IAsyncResult myIar)
		{
			try
			{
				requestStream.EndWrite(myIar);
			}
			catch (System.Exception ex)
			{
				errorMessages = "Exception: " + ex.Message + "\r\n" + ex.StackTrace;
				if (!userStop)
					OnReportMessage(1, errorMessages);
				if (_httpWebRequest != null)
					_httpWebRequest.Abort();
				if (_httpWebResponse != null)
					_httpWebResponse.Close();
				if (uploadFileStream != null)
					uploadFileStream.Close();
				if (_streamReader != null)
					_streamReader.Close();
				if (_compressStream != null)
					_compressStream.Close();
				if (ti2.Enabled)
					ti2.Stop();
			}
			finally
			{
				asyncrProcess = false;
			}
		}
		/// <summary>
		/// 上传档案
		/// </summary>
		/// <param name="uploadfile"></param>
		/// <param name="url"></param>
		/// <param name="fileFormName"></param>
		/// <param name="contenttype"></param>
		/// <param name="cookie"></param>
		/// <returns></returns>
		public bool MyUploadFile(string uploadfile, string url,
			string fileFormName, string contenttype, string cookie)
		{
			// Sends one file as a multipart/form-data POST. The body is the fields collected in
			// formField, a file part header, the raw file bytes and a closing boundary. The reply
			// is published through DataUpdate(2) for the caller to check. Returns false on any
			// exception or user stop.
			OnReportMessage(0, "上传 : " + uploadfile);
			OnReportMessage(0, "联机 : POST " + url);


			// An empty or null form field name defaults to "file", and an empty or null content
			// type defaults to application/octet-stream.
			if ((fileFormName == null) ||
				(fileFormName.Length == 0))
			{
				fileFormName = "file";
			}

			if ((contenttype == null) ||
				(contenttype.Length == 0))
			{
				contenttype = "application/octet-stream";
			}

			try
			{
				_httpWebRequest = (HttpWebRequest)WebRequest.Create(url);
				_httpWebRequest.UserAgent = userAgent;
				_httpWebRequest.Accept = "image/gif, image/x-xbitmap, image/jpeg, image/pjpeg, application/x-shockwave-flash, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, application/x-ms-application, application/x-ms-xbap, application/vnd.ms-xpsdocument, application/xaml+xml, application/x-silverlight, application/x-silverlight-2-b2, */*";
				_httpWebRequest.Headers.Add(HttpRequestHeader.AcceptEncoding, "gzip, deflate");
				_httpWebRequest.Headers.Add(HttpRequestHeader.Pragma, "no-cache");
				 
				
				_httpWebRequest.Method = "POST";
				_httpWebRequest.KeepAlive = false;
				// Timeouts are infinite, so a large upload is never cut off by time; only
				// requestStop or a network error ends it early.
				_httpWebRequest.Timeout = -1;
				_httpWebRequest.ReadWriteTimeout = -1;

				// With write buffering off, the body streams straight to the socket, and
				// ContentLength must equal the exact number of bytes written below.
				_httpWebRequest.AllowWriteStreamBuffering = false;
				_httpWebRequest.ContentType = "multipart/form-data; boundary=" + boundary;
				_httpWebRequest.Proxy = GetProxy();
				if (!string.IsNullOrEmpty(referer))
					_httpWebRequest.Referer = referer;
				if (!string.IsNullOrEmpty(cookie))
					_httpWebRequest.Headers.Add("Cookie", cookie);

				StringBuilder sb = new StringBuilder();
				sb.Append(formField);
				sb.Append("--");
				sb.Append(boundary);
				sb.Append("\r\n");
				sb.Append("Content-Disposition: form-data; name=\"");
				sb.Append(fileFormName);
				sb.Append("\"; filename=\"");
				// Only the file name is sent, never the local folder path.
				string filename = Path.GetFileName(uploadfile);
				sb.Append(filename);
				sb.Append("\"");
				sb.Append("\r\n");
				sb.Append("Content-Type: ");
				sb.Append(contenttype);
				sb.Append("\r\n");
				sb.Append("\r\n");

				string header = sb.ToString();

				#region "上传时绘制进度条"
				// The header is encoded as UTF-8, so a non-ASCII file name is counted in bytes,
				// not characters. The trailer is CRLF, "--", boundary, "--", CRLF, which is 8
				// bytes plus the boundary length.
				byte[] bc = System.Text.Encoding.UTF8.GetBytes(header);
				byte[] bt = Encoding.ASCII.GetBytes(string.Format("\r\n--{0}--\r\n", boundary));

				uploadFileStream = new FileStream(uploadfile,FileMode.Open,
					FileAccess.Read,System.IO.FileShare.Read, 1051648);

				// The length example with a 300-byte header, a 1,000,000-byte file and boundary
				// XYZ is 300 + 1,000,000 + 11 = 1,000,311.
				long length = bc.Length + uploadFileStream.Length + bt.Length;
				_httpWebRequest.ContentLength = length;

				_httpWebRequest.ServicePoint.Expect100Continue = false;
				_httpWebRequest.ServicePoint.UseNagleAlgorithm = false;
				_httpWebRequest.ServicePoint.ConnectionLimit = System.Int32.MaxValue;


				// Opening the request stream sends the request headers; the multipart header goes
				// out first.
				requestStream = _httpWebRequest.GetRequestStream();
				requestStream.Write(bc, 0, bc.Length);

				// The chunk size is uploadBufferSize or the file length, whichever is smaller; an
				// empty file gives an empty buffer, and the loop below ends on its first read.
				byte[] buffer = new byte[(long)(Math.Min(uploadBufferSize, (int)uploadFileStream.Length))];
				int bytesRead;

				startTime = DateTime.Now;
				bytesTotal = 0;
				bytesPerSecond = 0;
				realBytesTotal = 0;
				realBytesPerSecond = 0;

				// ti2 runs only while file bytes are being sent and stops before the trailer is
				// written.
				ti2.Start();
				while ((bytesRead = uploadFileStream.Read(buffer, 0, buffer.Length)) != 0)
				{
					requestStream.Write(buffer, 0, bytesRead);
					requestStream.Flush();
					bytesTotal += bytesRead;
					realBytesTotal += bytesRead;
				
					// On stop, the request stream is closed with fewer bytes than ContentLength
					// declared, so the request is left unfinished.
					if (userStop)
					{
						OnReportMessage(1, "使用者停止");
						ti2.Stop();
						requestStream.Close();
						uploadFileStream.Close();
						return false;
					}
				}
				ti2.Stop();
				uploadFileStream.Close();

				// The closing boundary goes out after the file, and one final progress report
				// follows.
				requestStream.Write(bt, 0, bt.Length);
				OnReportUploadProgress();

				requestStream.Flush();
				requestStream.Close();
				#endregion

				// The server's reply is read like a page, so DataUpdate(2) and _htmlContent carry
				// the upload result for the caller to scrape.
				_httpWebResponse = (HttpWebResponse)_httpWebRequest.GetResponse();

				_compressStream =
					 _httpWebResponse.GetResponseStream();
				if (_httpWebResponse.ContentEncoding.ToLower().Contains("gzip"))
					_compressStream = new GZipStream(_compressStream,
						CompressionMode.Decompress);
				else if (_httpWebResponse.ContentEncoding.ToLower().Contains("deflate"))
					_compressStream = new DeflateStream(_compressStream,
						CompressionMode.Decompress);

				_streamReader = new StreamReader(_compressStream, Encoding.GetEncoding(hostEncoding));
				_htmlContent = _streamReader.ReadToEnd();
				_htmlContent = _htmlContent.Replace("\0", "");
				DataUpdate(2, _htmlContent);


				_compressStream.Close();
				_httpWebResponse.Close();
				_streamReader.Close();
			}

			#region Exception...
			catch (System.Net.WebException wex)
			{
				// Error bodies are published as in the page fetch. Closing uploadFileStream and
				// stopping ti2 here means a failed attempt leaves no open file or running timer.
				if (wex.Response != null)
				{
					Stream errorResponseStream = wex.Response.GetResponseStream();
					if (errorResponseStream != null && (!errorResponseStream.CanSeek || errorResponseStream.Length > 0))
					{
						StreamReader reader = new StreamReader(errorResponseStream);
						_htmlContent = reader.ReadToEnd();
						_htmlContent=_htmlContent.Replace("\0","");
						DataUpdate(2, _htmlContent);
					}
				}
				errorMessages = "WebException: " + wex.Message + "\r\n" + wex.StackTrace;
				if (!userStop)
					OnReportMessage(1, errorMessages);
				else OnReportMessage(1, "使用者停止");
				if (_httpWebRequest != null)
					_httpWebRequest.Abort();
				if (_httpWebResponse != null)
					_httpWebResponse.Close();
				if (uploadFileStream != null)
					uploadFileStream.Close();
				if (_streamReader != null)
					_streamReader.Close();
				if (_compressStream != null)
					_compressStream.Close();
				if (ti2.Enabled)
					ti2.Stop();
				return false;
			}
			catch (System.Exception ex)
			{
				errorMessages = "Exception: " + ex.Message + "\r\n" + ex.StackTrace;
				OnReportMessage(1, errorMessages);
				if (_httpWebRequest != null)
					_httpWebRequest.Abort();
				if (_httpWebResponse != null)
					_httpWebResponse.Close();
				if (uploadFileStream != null)
					uploadFileStream.Close();
				if (_streamReader != null)
					_streamReader.Close();
				if (_compressStream != null)
					_compressStream.Close();
				if (ti2.Enabled)
					ti2.Stop();
				return false;
			}
			#endregion
			finally
			{
				// Runs on every exit and forces a garbage collection, as the other transfers do.
				if (_httpWebRequest != null)
					_httpWebRequest.Abort();
				if (_httpWebResponse != null)
					_httpWebResponse.Close();
				if (uploadFileStream != null)
					uploadFileStream.Close();
				if (_streamReader != null)
					_streamReader.Close();
				if (_compressStream != null)
					_compressStream.Close();
				if (ti2.Enabled)
					ti2.Stop();
				GC.Collect();
			}
			return true;
		}
		#endregion

		/// <summary>
		/// 取得 Proxy
		/// </summary>
		/// <returns></returns>
		public IWebProxy GetProxy()
		{
			// ProxyMode 1 uses the system proxy. 2 uses Config.ProxyAddress. Any other value
			// returns null, and a null Proxy on HttpWebRequest means a direct connection.
			IWebProxy proxy = null;
			if (Config.ProxyMode == 1)
			{
				proxy = WebRequest.GetSystemWebProxy();
			}
			else if (Config.ProxyMode == 2)
			{
				proxy = new WebProxy(Config.ProxyAddress);
				OnReportMessage(0, "使用 Proxy : " + Config.ProxyAddress);
				// Domain credentials are used only when domain, user name and password are all
				// present; otherwise plain credentials are used when user name and password are
				// present; otherwise the proxy gets no credentials.
				if (!string.IsNullOrEmpty(Config.ProxyDomain) && !string.IsNullOrEmpty(Config.ProxyUserName) &&
					!string.IsNullOrEmpty(Config.ProxyPassword))
				{
					proxy.Credentials = new NetworkCredential(Config.ProxyUserName,
						Config.ProxyPassword, Config.ProxyDomain);
				}
				else if (!string.IsNullOrEmpty(Config.ProxyUserName) &&
					!string.IsNullOrEmpty(Config.ProxyPassword))
				{
					proxy.Credentials = new NetworkCredential(Config.ProxyUserName, Config.ProxyPassword);
				}
			}
			return proxy;
		}
		#region 等待时间
		/// <summary>
		/// 等候
		/// </summary>
		/// <param name="msec"></param>
		public void delay(int msec)
		{
			// Sleeps in 100 ms steps, checking userStop after each step, so a stop takes effect
			// within about 100 ms. The wait is rounded up to the next 100 ms, so 250 runs three
			// steps, 300 ms in all. Zero or a negative value returns at once.
			if (msec > 0)
			{
				int _msec = 0;
				OnReportMessage(0, "等候 " + msec + " msec");
				while (_msec < msec)
				{
					Thread.Sleep(100);
					_msec += 100;
					if (userStop)
					{
						OnReportMessage(1, "使用者停止");
						return;
					}
				}
			}
		}
		/// <summary>
		/// 等候五秒
		/// </summary>
		public void delay()
		{
			// Fixed wait of 5000 ms, with the same stop checks.
			delay(5000);
		}
		#endregion


		#region cookie processor

		/// <summary>
		/// 放置Cookie的list变数
		/// </summary>
		public List<myCookie> mCookieList = new List<myCookie>();
		/// <summary>
		/// 组合送出用的Cookie字串
		/// </summary>
		/// <param name="url"></param>
		/// <returns></returns>
		public string formCookie(string url)
		{
			string cookie = "";

			if (mCookieList.Count == 0)
				return "";

			foreach (myCookie mc in mCookieList)
			{
				// This is a plain substring test, not a domain-suffix match; a domain string that
				// appears anywhere in the URL counts.
				if (url.Contains(mc.Domain))
					cookie += mc.Name + "=" + mc.Value + "; ";
				else if (string.IsNullOrEmpty(mc.Domain))
					cookie += mc.Name + "=" + mc.Value + "; ";
			}
			// Drops the separator left after the last pair.
			if (cookie.Length >= 2)
				cookie = cookie.Substring(0, cookie.Length - 2);
			return cookie;
		}
		/// <summary>
		/// Turns decimal character references into characters, so "&amp;#65;&amp;#66;" becomes
		/// "AB"; text with no references comes back unchanged.
		/// </summary>
		public string decodeString(string replaceString)
		{
			Regex r = new Regex(@"\&\#\d*\;");
			MatchCollection mc = r.Matches(replaceString);
			foreach (Match thisMatch in mc)
			{
				string thisMatchStr = thisMatch.ToString();
				uint thisUINT =
					Convert.ToUInt32(thisMatchStr.Substring(2, thisMatchStr.IndexOf(";") - 2));
				// Replace changes every copy of the reference at once, so later matches of the
				// same text find nothing left to replace.
				replaceString = replaceString.Replace(thisMatchStr, "" + (char)thisUINT);
			}
			return replaceString;
		}
		/// <summary>
		/// Keeps ASCII letters, digits, '-', '.' and '_' as they are, and writes every other
		/// character as a decimal reference; for example, "a b" becomes "a&amp;#32;b". decodeString
		/// reverses this.
		/// </summary>
		public string encodeString(string replaceString)
		{
			char[] ch;
			ch = replaceString.ToCharArray();
			StringBuilder encode = new StringBuilder();
			foreach (char thisChar in ch)
			{
				int c = (int)thisChar;
				if (c == 45 || c == 46 || (c >= 48 && c <= 57) ||
					(c >= 65 && c <= 90) || c == 95 ||
					(c >= 97 && c <= 122))
					encode = encode.Append(thisChar);
				else
					encode = encode.Append("&#").Append(c).Append(";");

			}
			return encode.ToString();
		}
		/// <summary>
		/// 移除Cookie
		/// </summary>
		/// <param name="name"></param>
		public void removeCookie(string name) 
		{
			// Removes only the first cookie with this name, whatever its domain; the call does
			// nothing when there is none.
			for(int i = 0; i < mCookieList.Count ; i++)
			{
				if(mCookieList[i].Name == name)
				{
					mCookieList.RemoveAt(i);
					return;
				}
			}
		}
		/// <summary>
		/// 加入或更新 Cookie
		/// </summary>
		/// <param name="name"></param>
		/// <param name="value"></param>
		/// <param name="domain"></param>
		public void addOrUpdateCookie(string name,string value, string domain) {
			// A value of "deleted" is ignored: it neither stores nor removes an existing cookie.
			if (value == "deleted")
			{
				return;
			}
			for (int i = 0; i < mCookieList.Count; i++)
			{

				// Cookies are keyed by name and domain together, so the same name under two
				// domains stays as two entries.
				if (mCookieList[i].Name == name && mCookieList[i].Domain == domain)
				{
					mCookieList[i].Value = value;
					return;
				}
			}
			#region 若不存在，则加入
			myCookie mc = new myCookie(name, value, domain);
			mCookieList.Add(mc);
			#endregion
		}
		/// <summary>
		/// 设定Cookie
		/// </summary>
		/// <param name="cookie"></param>
		public void setCookieList(string cookie)
		{
			// Splits a raw Set-Cookie header on commas that are directly followed by a non-space,
			// so the ", " inside expiry dates does not split. Each match takes the first character
			// of the following cookie name, and prevValue carries it over. For example, "a=1;
			// path=/,b=2; path=/" plus ",end" yields a=1 and then b=2; the leftover "nd" never
			// matches.
			cookie += ",end";
			Regex splitCookie = new Regex(@".+?,[^\s]");
			MatchCollection mc = splitCookie.Matches(cookie);
			string prevValue = "";
			foreach (Match m in mc)
			{
				string _cookie = m.ToString();
				// The name is the carried-over character plus the text before the first "="; the
				// value runs from that "=" up to the first ";", or up to the closing comma when
				// there is none.
				string name = prevValue + _cookie.Substring(0, _cookie.IndexOf("="));
				int valueEnd = _cookie.IndexOf(";");
				if (valueEnd == -1)
					valueEnd = _cookie.Length - 2;
				string value = _cookie.Substring(
					_cookie.IndexOf("=") + 1,
					valueEnd - _cookie.IndexOf("=") - 1);
				string domain = "";
				// The domain is the text after "domain=", cut at the next comma or semicolon; a
				// cookie without that attribute is stored with an empty domain, which formCookie
				// sends to every URL.
				if (_cookie.IndexOf("domain=") != -1)
				{
					domain = _cookie;
					domain = domain.Substring(domain.IndexOf("domain="));
					domain = domain.Substring(domain.IndexOf("=") + 1);
					if (domain.IndexOf(",") != -1)
						domain = domain.Substring(0, domain.IndexOf(","));
					if (domain.IndexOf(";") != -1)
						domain = domain.Substring(0, domain.IndexOf(";"));
				}
				addOrUpdateCookie(name.Trim(), value.Trim(), domain);
				prevValue = _cookie.Substring(_cookie.Length - 1);
			}
		}
		/// <summary>
		/// 确认cookie是否存在
		/// </summary>
		/// <param name="cookieName"></param>
		/// <returns></returns>
		public bool verifyCookie(string cookieName)
		{
			// Checks by name only, across all domains.
			foreach (myCookie mc in mCookieList)
			{
				if (mc.Name == cookieName)
					return true;
			}
			return false;
		}
		#endregion
		#region 取字串function
		/// <summary>
		/// 自regexp里抓取 $1 的字串
		/// </summary>
		/// <param name="exp"></param>
		/// <returns></returns>
		public string getString(string exp)
		{
			// Same as getString(exp, false).
			return getString(exp, false);
		}
		/// <summary>
		/// 自regexp里抓取 $1 的字串
		/// </summary>
		/// <param name="exp"></param>
		/// <param name="mulitLine"></param>
		/// <returns></returns>
		public string getString(string exp, bool mulitLine)
		{
			// Runs an ECMAScript-mode regex on the last fetched page with "&amp;" turned into "&",
			// and returns group 1 of the first match, or "" when nothing matches; _htmlContent
			// itself is not changed.
			Regex r = new Regex(exp, RegexOptions.ECMAScript);
			string input = _htmlContent.Replace("&amp;", "&");

			
			Match m = r.Match(input);
			if (m.Success)
				return m.Groups[1].Value;
			return "";
		}
		/// <summary>
		/// Returns milliseconds, not seconds, since 1970-01-01; for example, 00:00:10 UTC on that
		/// day gives 10000. Local times are converted to UTC first.
		/// </summary>
		public long getUnixTimeStamp(DateTime date_time_convert)
		{
			System.DateTime dtStart = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			long timeStamp = (long)(date_time_convert.ToUniversalTime() - dtStart).TotalMilliseconds;
			return timeStamp;
		}
		#endregion

		#region 密码补长function
		/// <summary>
		/// 密码补长
		/// </summary>
		/// <param name="lengthOfPasswd"></param>
		/// <returns></returns>
		public string padPasswd(int lengthOfPasswd)
		{
			// Returns the start of a fixed padding text, shortened by the length of the account's
			// stored password (to nothing when it is longer), so password plus padding keep the
			// padding text's full length.
			string padWord = "IfYouAreReadingThisYouHaveTooMuchFreeTime";
			return padWord.Substring(0, padWord.Length - Math.Min(mAccountInstance.UserPassword.Length, padWord.Length));
		}
		#endregion

		#region html数字抓取function
		/// <summary>
		/// Sets totalSize to a fixed 25000, then reads used space from the usage image's alt text
		/// on the last page. The value is scaled by 1000, so "1.5 GB" gives 1500 and "800 KB" gives
		/// 0.8. Returns false and leaves usedSize unchanged when the image is absent.
		/// </summary>
		public bool getSize()
		{
			totalSize = 25000;

			Regex r = new Regex(@"<img id=""fillingImg"" class=""filling"".+?alt="".*?(\d+.\d+)&#32;(KB|MB|GB)");
			Match m = r.Match(_htmlContent);
			if (!m.Success)
			{
				OnReportMessage(1, "找不到已使用容量卷标");
				return false;
			}
			usedSize = Convert.ToDouble(m.Groups[1].Value);
			string tempStr = m.Groups[2].Value;
			if (tempStr == "KB")
				usedSize = usedSize / 1000;
			else if (tempStr == "GB")
				usedSize = usedSize * 1000;
			return true;
		}
		#endregion

		#region html资讯抓取function
		/// <summary>
		/// 放置folder name的变数
		/// </summary>
		public List<string> folderNameList = new List<string>();
		/// <summary>
		/// 放置folder link 的变数
		/// </summary>
		public List<string> folderLinkList = new List<string>();
		/// <summary>
		/// One level per tree item, filled by getFolderList in page order alongside folderNameList.
		/// </summary>
		public List<int> folderLevelList = new List<int>();
		/// <summary>
		/// 放置file link的变数
		/// </summary>
		public List<string> fileLinkList = new List<string>();
		/// <summary>
		/// 放置file name的变数
		/// </summary>
		public List<string> fileNameList = new List<string>();
		/// <summary>
		/// 撷取skydrive目前资料夹列表
		/// </summary>
		public void getFolderList()
		{
			// Appends to the folder lists without clearing them, so the caller must clear them
			// before scraping a new page. Names have their character references decoded; links are
			// kept as they appear on the page.
			Regex r =
				new Regex("class=\"tvLink\" title=\".+?\"\r?\n?.+?" +
				"href=\"(.+?/browse.aspx/.+?)\">" +
					"<span class=\"tvItemText\">(.+?)</span>");

			MatchCollection mc = r.Matches(_htmlContent);
			if (mc.Count > 0)
			{
				for (int i = 0; i < mc.Count; i++)
				{
					folderNameList.Add(decodeString(mc[i].Groups[2].Value));
					folderLinkList.Add(mc[i].Groups[1].Value);
				}
			}
			// Levels come from a second, separate scan, so they line up with the names only when
			// both patterns match the same items in the same order.
			Regex r2 = 
				new Regex("<span class=\"tvItemSecIcon\">.+?" +
			    "style=\"top: (.+?)px\"");
			MatchCollection mc2 = r2.Matches(_htmlContent);
			if (mc2.Count > 0)
			{
				for (int i = 0; i < mc2.Count; i++)
				{
					// Icon offset "0" maps to level 0, "-16" to level 2, and any other offset to
					// level 1.
					if (mc2[i].Groups[1].Value == "0")
						folderLevelList.Add(0);
					else if (mc2[i].Groups[1].Value == "-16")
						folderLevelList.Add(2);
					else
						folderLevelList.Add(1);
				}
			}
		}
		/// <summary>
		/// 撷取skydrive目前档案列表
		/// </summary>
		public bool getFileList()
		{
			// Each match is stripped of its fixed prefix and suffix to leave the link. The name is
			// the URL-decoded last segment, so ".../My%20File.txt" gives "My File.txt". Only names
			// containing "." and not starting with "." are kept. Returns true when any link
			// matched, even if every one was filtered out.
			string exp = "'hidden';\" href=\".*?\"><span class=\"tvItemText\">";
			Regex r =
				new Regex(exp);
			MatchCollection mc = r.Matches(_htmlContent);

			string bakInfo = "'hidden';\" href=\"";
			string bakInfo2 = "\"><span class=\"tvItemText\">";
			if (mc.Count > 0)
			{
				for (int i = 0; i < mc.Count; i++)
				{
					string _fileLink = mc[i].Value.Replace(bakInfo, "").Replace(bakInfo2, "");
					string _fileName = _fileLink;
					_fileName =
						HttpUtility.UrlDecode("/" + _fileName.Substring(
						_fileName.LastIndexOf("/") + 1));


					if (_fileName.IndexOf(".") > -1 && _fileName.Substring(0, 2) != "/.")
					{
						fileNameList.Add(_fileName.Replace("/", ""));
						fileLinkList.Add(_fileLink);
					}
				}
				return true;
			}
			else return false;
		}

		/// <summary>
		/// 放置移动目录下的Name的变数
		/// </summary>
		public List<string> directoryName = new List<string>();
		/// <summary>
		/// 放置移动目录下的link的变数
		/// </summary>
		public List<string> directoryLink = new List<string>();
		/// <summary>
		/// 撷取移动目录下的link
		/// </summary>
		public bool getDirectoryList()
		{
			// The href is matched in its character-reference form and decoded with decodeString
			// before storing. The name is group 3, because group 2 is the optional "home" part.
			Regex r =
					new Regex("<a href=\"(https?&#58;&#47;&#47;cid-.+?"+
					"skydrive\\.live\\.com.+?"+
					"movecopy(home)?\\.aspx.+?)\">" +
						"(.+?)</a>");
			MatchCollection mc = r.Matches(_htmlContent);
			if (mc.Count > 0)
			{
				for (int i = 0; i < mc.Count; i++)
				{
					directoryLink.Add(decodeString(mc[i].Groups[1].Value));
					directoryName.Add(decodeString(mc[i].Groups[3].Value));

				}
				return true;
			}
			else return false;
		}
		/// <summary>
		/// 放置移动目录的folder name的变数
		/// </summary>
		public List<string> folderName = new List<string>();
		/// <summary>
		/// 放置移动目录的folder link的变数
		/// </summary>
		public List<string> folderLink = new List<string>();
		/// <summary>
		///  撷取移动目录的所有folder link
		/// </summary>
		public bool getMoveFolderList()
		{
			// Appends each href (group 1) and decoded id attribute (group 2) as a link and name
			// pair; the lists are never cleared here.
			Regex r =
				new Regex("overflowEllipsis\" href=\"(.+?)\".*\r?\n?.+?" +
					"id=\"([^\"]+)\">");
			MatchCollection mc = r.Matches(_htmlContent);
			if (mc.Count > 0)
			{
				for (int i = 0; i < mc.Count; i++)
				{
					folderLink.Add(mc[i].Groups[1].Value);
					folderName.Add(decodeString(mc[i].Groups[2].Value));

				}
				return true;
			}
			else return false;
		}
		/// <summary>
		/// 提交表单: GETs the form page, scrapes its __VIEWSTATE and canary and POSTs them back to
		/// the same address with fields (already URL-encoded form text), following the redirect.
		/// currentUrl then names the page the site went on to; false when a request fails or the
		/// form lacks either field.
		/// </summary>
		public bool postForm(string formUrl, string fields)
		{
			if (!GetHtml(formUrl, "GET"))
				return false;
			string VIEWSTATE = getString("name=\"__VIEWSTATE\" id=\"__VIEWSTATE\" value=\"([^\"]+)\"");
			string canary = getString("name=\"canary\" value=\"([^\"]+)\"");
			if (VIEWSTATE == "" || canary == "")
			{
				OnReportMessage(1, "找不到 VIEWSTATE/canary 字段");
				return false;
			}
			postData = "__VIEWSTATE=" + HttpUtility.UrlEncode(VIEWSTATE) + "&canary=" + HttpUtility.UrlEncode(canary) + "&" + fields;
			return GetHtml(formUrl, "POST");
		}
		#endregion
		#region 传递讯息
		/// <summary>
		/// These posts pass exactly the listed values; the matching delegate must take the same
		/// parameters in the same order.
		/// </summary>
		public void OnReturnFolderList(int _treeNodeID, List<folderInstance> _folderInstance)
		{
			sender.BeginInvoke(returnFolderList,
				new object[] { _treeNodeID, _folderInstance });
		}
		public void OnReturnFileList(List<fileInstance> _fileInstance)
		{
			sender.BeginInvoke(returnFileList,
				new object[] { _fileInstance });
		}
		public void OnProcessComplete(bool success)
		{
			// Passes userStop with success, so the receiver can tell a cancelled operation from a
			// failed one.
			sender.BeginInvoke(processComplete,
				new object[] { success, userStop });
		}
		public void OnRenameFolder(int _treeNodeID, string _newName,string _newUrl)
		{
			sender.BeginInvoke(renameFolder,
				new object[] { _treeNodeID, _newName, _newUrl });
		}
		public void OnDeleteFolder(int _treeNodeID)
		{
			sender.BeginInvoke(deleteFolder,
				new object[] { _treeNodeID });
		}
		public void OnDeleteFile(string _url)
		{
			sender.BeginInvoke(deleteFile,
				new object[] { _url });
		}
		public void OnRenameFile(string _oldUrl, string _newName, string _newUrl)
		{
			sender.BeginInvoke(renameFile,
				new object[] { _oldUrl, _newName, _newUrl });
		}
		public void OnAddFolderItem(List<string> folderName, List<string> folderUrl)
		{
			sender.BeginInvoke(addFolderItem,
				new object[] { folderName, folderUrl});
		}
		public void OnAddTopItem(string currentMoveUrl)
		{
			sender.BeginInvoke(addTopItem,
				new object[] { currentMoveUrl });
		}
		public void OnAddDirectoryList(List<string> directoryName, List<string> directoryLink)
		{
			sender.BeginInvoke(addDirectoryList,
				new object[] { directoryName, directoryLink });
		}
		public void OnActionComplete(bool success, bool moveSuccess)
		{
			// The order is success, userStop and then moveSuccess.
			sender.BeginInvoke(actionCompleted,
				new object[] { success, userStop, moveSuccess });
		}
		public void OnReceiveRealLink(string url,string realUrl)
		{
			sender.BeginInvoke(receiveRealLink,
				new object[] { url, realUrl });
		}
		#endregion


		//登入
		#region 登入
		/// <summary>
		/// 重新登入程序
		/// </summary>
		/// <returns></returns>
		bool ReLogin()
		{
			// Clears every cookie and walks the sign-in pages in order: home page, tracking image,
			// sign-in page, credential POST, confirmation GET, hidden-field POST and final
			// redirect. Each step scrapes the page left by the step before it. The first failed
			// fetch returns false. On success, the new cookie session is sent to the form.
			isLoginMode = true;
			// A new list replaces the old one, so no cookie from the expired session is sent.
			mCookieList = new List<myCookie>();//clearCookie

			OnReportMessage(0, "开始登入");


			string SDLogin = "http://skydrive.live.com/";
			if (!GetHtml(SDLogin, "GET"))
				return false;
			removeCookie("PreScript");
			removeCookie("mcid");

			// The image fetch overwrites _htmlContent, so the home page is saved here and restored
			// afterwards to find the sign-in link.
			string tempHelpString = _htmlContent;
			string ctag = getString(@"id=""ctag"" alt="""" src=""([^""]+)""");
			ctag = HttpUtility.HtmlDecode(ctag);
			if (!GetHtml(ctag, "GET"))
				return false;
			_htmlContent = tempHelpString; //先把首页的html资料还原
			referer = SDLogin;

			string signInLink = getString("id=\"c_signin\" href=\"([^\"]+)\"");
			signInLink = HttpUtility.HtmlDecode(signInLink);
			if (!GetHtml(signInLink, "GET"))
				return false;

			// Fixed cookies are stored before the credential form is read and posted.
			addOrUpdateCookie("CkTst", "G1228800870958", ".live.com");
			addOrUpdateCookie("wlidperf", "wlidperf=throughput=2&latency=1703&FR=L&ST=1228800907193", ".live.com");
			//findActionUrl
			string action = getString("srf_uPost='([^']+)'");



			addOrUpdateCookie("MSPQFEVer", "6.0.2.1", ".live.com");
			addOrUpdateCookie("WLOpt", "RDCache=@livemail.tw:4", ".live.com");

			// The form's hidden PPFT value must be posted back with the credentials.
			string PPFT = getString("name=\"PPFT\" id=\".+?\" value=\"([^\"]+)\"");
			string userLogin = mAccountInstance.UserAccount;

			// Account and password are URL-encoded with hostEncoding because they go into
			// postData, which the POST sends as ASCII.
			userLogin = HttpUtility.UrlEncode(userLogin, Encoding.GetEncoding(hostEncoding));

			string passwd = mAccountInstance.UserPassword;
			//GBK : 128 , UTF-8 : 16
			if (passwd.Length > 16)
				passwd = passwd.Substring(0, 16);
			passwd = HttpUtility.UrlEncode(passwd, Encoding.GetEncoding(hostEncoding));

			// This body is consumed by the next POST through GetHtml; the password is cut to 16
			// characters before it is encoded.
			postData = ("idsbho=1&PwdPad=" + padPasswd(passwd.Length) +
			   "&LoginOptions=2" +
			   "&CS=&FedState=" +
			   "&type=11" +
			   "&login=" + userLogin +
			   "&passwd=" + passwd +
			   "&remMe=1&NewUser=1" +
			   "&PPFT=" + PPFT +
			   "&i1=0&i2=2");

			if (!GetHtml(action, "POST"))
				return false;

			// normal is raised only for the confirmation GET, so a sign-in redirect at that step
			// is followed like any other redirect instead of starting another ReLogin.
			normal = true;
			string conLink = getString("URL=([^\"]+)");
			if (!GetHtml(conLink, "GET"))
			{
				normal = false;
				return false;
			}
			normal = false;

			// Hidden fields from the returned form are URL-encoded and relayed unchanged in the
			// next POST.
			string postLink = getString("name=\"fmHF\" id=\"fmHF\" action=\"([^\"]+)\"");
			string NAPExp = HttpUtility.UrlEncode(getString("name=\"NAPExp\" id=\"NAPExp\" value=\"([^\"]+)\""));
			string NAP = HttpUtility.UrlEncode(getString("name=\"NAP\" id=\"NAP\" value=\"([^\"]+)\""));
			string ANON = HttpUtility.UrlEncode(getString("name=\"ANON\" id=\"ANON\" value=\"([^\"]+)\""));
			string ANONExp = HttpUtility.UrlEncode(getString("name=\"ANONExp\" id=\"ANONExp\" value=\"([^\"]+)\""));
			string time = HttpUtility.UrlEncode(getString("name=\"t\" id=\"t\" value=\"([^\"]+)\""));
			postData =
				"NAPExp=" + NAPExp +
				"&NAP=" + NAP +
				"&ANON=" + ANON +
				"&ANONExp=" + ANONExp +
				"&t=" + time;
			if (!GetHtml(postLink, "POST"))
				return false;

			string urlStr2 = getString("URL=([^\"]+)");
			urlStr2 = HttpUtility.HtmlDecode(urlStr2);
            
			if (!GetHtml(urlStr2, "GET"))
 				return false;
			// The new cookies are sent to the form only after the final redirect page has loaded.
			OnReturnCookieSession(mCookieList);
			isLoginMode = false;
			return true;
		}
		#endregion
		#region 各信息传输讯息
		/// <summary>
		/// 删除完毕
		/// </summary>
		/// <param name="success"></param>
		public void OnDeleteCompleted(bool success)
		{
			// Passes the delete instance's id, the result and userStop.
			sender.BeginInvoke(deleteCompleted, new object[] { mDeleteInstance.InstanceID, success, userStop });

		}
		#endregion

		public string exeLocalPath = "";
		public string originalProxyAddress = "";
		public string currentProxyAddress = "";
		/// <summary>
		/// 暂存用post资料
		/// </summary>
		public string postData = "";
		/// <summary>
		/// Used to decode every page body and to URL-encode the sign-in credentials.
		/// </summary>
		public string hostEncoding = "UTF-8";
		/// <summary>
		/// Holds defaults until setConfig replaces it; GetProxy reads it on every request.
		/// </summary>
		public config Config = new config();

		/// <summary>
		/// Last URL requested by GetHtmlContent, including any added sa value.
		/// </summary>
		public string currentUrl;

		public string _wholeCookie = "";
		/// <summary>
		/// Last page URL fetched by GetHtmlContent; file transfers send it as Referer but never
		/// change it.
		/// </summary>
		public string referer;

		#region 伪装使用浏览器
		/// <summary>
		/// 伪装使用浏览器
		/// </summary>
		public string userAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.1)";
		/// <summary>
		/// Last page body read by any request; the scrapers and getString read only this field.
		/// </summary>
		public string _htmlContent;
		#endregion
		#region httpWebRequest与Response相关
		/// <summary>
		/// Current request and response, shared so that requestStop and the cleanup blocks can
		/// reach whatever is in flight.
		/// </summary>
		public HttpWebRequest _httpWebRequest;
		public HttpWebResponse _httpWebResponse;
		public StreamReader _streamReader;
		public Stream _compressStream;
		#endregion
		
		/// <summary>
		/// Applies to the next GetHtmlContent request only and is then cleared.
		/// </summary>
		public bool keepAlive = false;
		public bool dontEscape = false;

		#region Stream相关
		/// <summary>
		/// Download target file and source stream, followed by the upload request stream and the
		/// local file being uploaded.
		/// </summary>
		public FileStream _saveStream;
		public Stream _fileStream;
		public Stream requestStream;
		public FileStream uploadFileStream;
		#endregion
		public string errorMessages;

		/// <summary>
		/// 下载 上传档案大小
		/// </summary>
		public int downloadBufferSize = 524288;
		/// <summary>
		/// Default chunk size in bytes until setConfig scales the configured kilobytes.
		/// </summary>
		public int uploadBufferSize = 262144;

		#region 上传下载速度相关
		/// <summary>
		/// Speed and byte counters shared between the transfer loops and the timer threads that
		/// report them.
		/// </summary>
		public double bytesPerSecond;
		public double realBytesPerSecond;
		public double totalBytesRead;
		public double bytesTotal;
		#endregion
		/// <summary>
		/// 是否登入模式
		/// </summary>
		public bool isLoginMode;
		/// <summary>
		/// 使用者是否停止
		/// </summary>
		public volatile bool userStop;

		#region 重试相关　重新定义Retry
		/// <summary>
		/// 重试相关
		/// </summary>
		public int maxRetry;
		/// <summary>
		/// Wait between retries, in milliseconds.
		/// </summary>
		public int maxDelay;
		/// <summary>
		/// Request timeout in milliseconds for page fetches and downloads; uploads use no timeout.
		/// </summary>
		public int maxTimeout;
		#endregion
		#region 计算用到已使用容量
		/// <summary>
		/// 已使用容量
		/// </summary>
		public double usedSize;
		/// <summary>
		/// 可用总容量
		/// </summary>
		public double totalSize;
		#endregion
	}
}
