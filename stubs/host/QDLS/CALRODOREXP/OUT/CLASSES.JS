{
 "classes": [
  {
   "cat": "10",
   "desc": "BEVERAGES"
  },
  {
   "cat": "20",
   "desc": "SNACKS"
  },
  {
   "cat": "30",
   "desc": "CANDY"
  },
  {
   "sc": "10100",
   "desc": "SOFT DRINKS"
  },
  {
   "sc": "20100",
   "desc": "CHIPS AND PRETZELS"
  },
  {
   "sc": "30100",
   "desc": "CHOCOLATE"
  },
  {
   "pc": "10110",
   "desc": "CANNED SODA"
  },
  {
   "pc": "10120",
   "desc": "BOTTLED SODA"
  },
  {
   "pc": "20110",
   "desc": "POTATO CHIPS"
  },
  {
   "pc": "20120",
   "desc": "PRETZELS"
  },
  {
   "pc": "30110",
   "desc": "CANDY BARS"
  },
  {
   "brand": "FIZZCO",
   "desc": "FIZZCO BEVERAGE CO"
  },
  {
   "brand": "CRUNCH",
   "desc": "CRUNCHY SNACK FOODS"
  },
  {
   "brand": "SWEETS",
   "desc": "SWEETCO CONFECTIONS"
  },
  {
   "ph": "0010",
   "desc": "CARBONATED DRINKS"
  },
  {
   "ph": "0020",
   "desc": "SALTY SNACKS"
  },
  {
   "ph": "0030",
   "desc": "CONFECTIONERY"
  }
 ]
}
