{
 "items": [
  {
   "cust": "100001",
   "custnz": "100001",
   "name": "CORNER MARKET",
   "addr1": "12 MAIN ST",
   "addr2": "",
   "addr3": "",
   "city": "SPRINGFIELD",
   "st": "IL",
   "branch": "1",
   "slsrep": "12",
   "balance": 125.5,
   "lastpaydate": "20250115",
   "lastpayamt": 50.0
  },
  {
   "cust": "100002",
   "custnz": "100002",
   "name": "VALLEY GROCERY",
   "addr1": "400 VALLEY RD",
   "addr2": "",
   "addr3": "",
   "city": "SPRINGFIELD",
   "st": "IL",
   "branch": "1",
   "slsrep": "12",
   "balance": 0,
   "lastpaydate": "20250110",
   "lastpayamt": 310.25
  },
  {
   "cust": "100003",
   "custnz": "100003",
   "name": "HILLTOP FOODS",
   "addr1": "9 HILL AVE",
   "addr2": "",
   "addr3": "",
   "city": "DECATUR",
   "st": "IL",
   "branch": "1",
   "slsrep": "12",
   "balance": 42.0,
   "lastpaydate": "20241220",
   "lastpayamt": 42.0
  },
  {
   "cust": "100004",
   "custnz": "100004",
   "name": "RIVERSIDE DELI",
   "addr1": "77 RIVER DR",
   "addr2": "",
   "addr3": "",
   "city": "PEORIA",
   "st": "IL",
   "branch": "1",
   "slsrep": "14",
   "balance": 0,
   "lastpaydate": "20250102",
   "lastpayamt": 88.4
  },
  {
   "cust": "100005",
   "custnz": "100005",
   "name": "LAKESHORE PHARMACY",
   "addr1": "5 LAKE ST",
   "addr2": "",
   "addr3": "",
   "city": "PEORIA",
   "st": "IL",
   "branch": "1",
   "slsrep": "14",
   "balance": 19.99,
   "lastpaydate": "20250105",
   "lastpayamt": 120.0
  }
 ]
}
